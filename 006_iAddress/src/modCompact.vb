' Compacts Access database files by rebuilding them into a fresh copy and putting that copy in
' place of the original. The CompactMDB overloads pick the Access 2000 or ACCDB type from the file
' extension and call Compact. Compact tries the external jetcomp.exe for Access 2000 files, and
' otherwise, or when jetcomp leaves no output, falls back to CompactManual. CompactManual and
' CompactWithoutSort both start from an empty database written from an embedded template and copy
' non-system tables with SELECT INTO through a DBOLE connection. They then reopen both files in a
' second pass to copy indexes and restore the addlist VALID default.
Option Compare Text

Module modCompact
		'==============================================================================
		Function CompactMDB(ByVal orgDB As String) As Boolean
			Dim newDB As String
			Dim dbType As DBOLE.DatabaseTypeEnum

			newDB = GenerateUniqueFileName(System.IO.Path.GetTempPath(), "", StripButExtension(orgDB))
			If System.IO.Path.GetExtension(orgDB).ToUpper = ".ACCDB" Then
				Return Compact(orgDB, newDB, DBOLE.DatabaseTypeEnum.Accdb, False, True) 'compact without saving the file
			Else
				Return Compact(orgDB, newDB, DBOLE.DatabaseTypeEnum.Access2000, False, True) 'compact without saving the file
			End If
		End Function

		'=====================================================
		Public Function CompactMDB(ByVal orgDB As String, ByVal newDB As String) As Boolean
			If System.IO.Path.GetExtension(orgDB).ToUpper = ".ACCDB" Then
				Return Compact(orgDB, newDB, DBOLE.DatabaseTypeEnum.Accdb, True, True) 'compact and copy the work file over the original
			Else
				Return Compact(orgDB, newDB, DBOLE.DatabaseTypeEnum.Access2000, True, True) 'compact and copy the work file over the original
			End If
		End Function

		'=====================================================
		Public Function Compact(ByVal orgDB As String, ByVal newDB As String, ByVal dbTypEnum As DBOLE.DatabaseTypeEnum, ByVal saveFile As Boolean, updateOriginalFile As Boolean) As Boolean
			Dim sw As System.Diagnostics.Stopwatch

			FileLog(LOG_FILE_STOPWATCH, "Enter Compact")
			sw = System.Diagnostics.Stopwatch.StartNew
			sw.Reset()
			sw.Start()

			' orgDB=the file being compacted
			' newDB=Work file name
			Dim jetcompFailed As Boolean = False
			If dbTypEnum = DBOLE.DatabaseTypeEnum.Access2000 AndAlso IO.File.Exists(Application.StartupPath & "\jetcomp.exe") Then
				' Shell waits for jetcomp to exit because its last argument is True. The exit code
				' is not read, and success is judged only by whether newDB now exists.
				Shell("""" & Application.StartupPath & "\jetcomp.exe"" -src:""" & orgDB & """ -dest:""" & newDB & """", vbNormalFocus, True)
				If Not System.IO.File.Exists(newDB) Then
					jetcompFailed = True
				End If
			End If

			' The manual rebuild runs when jetcomp left no output, when the type is not Access
			' 2000, or when jetcomp.exe is absent from the startup folder. When jetcomp succeeded,
			' this condition is false and the file it wrote is used as it is.
			If jetcompFailed OrElse (dbTypEnum <> DBOLE.DatabaseTypeEnum.Access2000) OrElse Not (IO.File.Exists(Application.StartupPath & "\jetcomp.exe")) Then
				If Not CompactManual(orgDB, newDB, dbTypEnum, dbTypEnum) Then
					Return False
				End If
			End If

			' >Replace original MDB file
			If System.IO.File.Exists(newDB) Then
				Try
					' There are three outcomes. With saveFile and updateOriginalFile True, orgDB
					' is replaced by a copy of newDB. With saveFile True and updateOriginalFile
					' False, orgDB is untouched and newDB holds the result. With saveFile False,
					' newDB is moved onto orgDB, overwriting it.
					If saveFile Then
						If updateOriginalFile Then
							IO.File.Delete(orgDB)
							Try
								My.Computer.FileSystem.CopyFile(newDB, orgDB, True)
							Catch ex As Exception
								D.FileLog(LOG_FILE_GENERIC, "In compact and copy file (" & newDB & ")  to (" & orgDB & ") failed.")
								Return False
							End Try
						End If
					Else
						My.Computer.FileSystem.MoveFile(newDB, orgDB, True)
					End If
				Catch ex As Exception
					Return False
				End Try
			Else
				D.FileLog(LOG_FILE_GENERIC, "In compact and the new database (" & newDB & ") does not exit.")
				Return False
			End If

			sw.Stop()
			FileLog(LOG_FILE_STOPWATCH, "Exit Compact:" & sw.Elapsed.ToString)
			Return True
		End Function

		''' <summary>
		''' Rebuilds database1 into database2 and returns False on blank names or on any exception,
		''' which is logged. database2 is deleted and recreated from the MDB template for Access
		''' 2000 and from the ACCDB template for any other type, so its previous contents are lost.
		''' </summary>
		Public Function CompactManual(database1 As String, database2 As String, dbTypeEnumDB1 As DBOLE.DatabaseTypeEnum, dbTypeEnumDB2 As DBOLE.DatabaseTypeEnum) As Boolean
			Dim tmp As String
			Dim cmd As String
			Dim sw As System.Diagnostics.Stopwatch

			If String.IsNullOrWhiteSpace(database1) Then Return False
			If String.IsNullOrWhiteSpace(database2) Then Return False


			FileLog(LOG_FILE_STOPWATCH, "Enter CompactManual")
			sw = System.Diagnostics.Stopwatch.StartNew

			Try
				'delete database
				If System.IO.File.Exists(database2) Then IO.File.Delete(database2)

				'create file and table 
				If dbTypeEnumDB2 = DBOLE.DatabaseTypeEnum.Access2000 Then
					IO.File.WriteAllBytes(database2, My.Resources.EmptyMDB)
				Else
					IO.File.WriteAllBytes(database2, My.Resources.EmptyACCDB)
				End If

				'copy over all tables
				Using dboFrom As New DBOLE(database1, dbTypeEnumDB1, DBOLE.OpenModeEnum.READ, False, "")
					' The loop bound is read once, so the table count at entry decides how many
					' schema rows are visited. Names are upper-cased so that the MSYS prefix test
					' catches the Access system tables.
					For intI As Integer = 0 To dboFrom.connection.GetSchema("Tables").Rows.Count - 1
						tmp = dboFrom.connection.GetSchema("Tables").Rows(intI)("TABLE_NAME").ToString.ToUpper
						If Not (tmp.StartsWith("MSYS")) Then
							' Run on the source connection, SELECT INTO with the [;database=...]
							' prefix creates the table in database2 and fills it with every row.
							' It does not create indexes, which the second pass adds.
							cmd = "SELECT * INTO [;database=" & database2 & "].[" & tmp & "] FROM [" & tmp & "]"
							dboFrom.Execute(cmd)
						End If
					Next
				End Using

				'set indices
				Using dbo2 As New DBOLE(database2, dbTypeEnumDB2, DBOLE.OpenModeEnum.WRITE, False, "")
					' The files are reopened after the first connection is disposed, so database2
					' is written through its own WRITE connection.
					Using dboFrom As New DBOLE(database1, dbTypeEnumDB1, DBOLE.OpenModeEnum.READ, False, "")
						For intI As Integer = 0 To dboFrom.connection.GetSchema("Tables").Rows.Count - 1
							tmp = dboFrom.connection.GetSchema("Tables").Rows(intI)("TABLE_NAME").ToString.ToUpper
							If Not (tmp.StartsWith("MSYS")) Then
								dbo2.CopyIndexes(dboFrom, tmp)
								If tmp.Equals("addlist", StringComparison.InvariantCultureIgnoreCase) Then
									'added specific default value because ODBC copy does not copy text default
									dbo2.Execute("ALTER TABLE addlist ALTER COLUMN VALID SET DEFAULT 'U'")
								End If
							End If
						Next
					End Using
				End Using
			Catch ex As Exception
				FileLog(LOG_FILE_GENERIC, ex, "Unable to create compact database to " & database2)
				Return False
			Finally
				' This runs on both success and failure, so the elapsed time is logged even when
				' False is returned.
				FileLog(LOG_FILE_STOPWATCH, "Exit CompactManual:" & sw.Elapsed.ToString)
			End Try
			Return True
		End Function

		''' <summary>
		''' Rebuilds orgDB in place like CompactManual, with two differences. ADDLIST is copied with
		''' its columns and no rows, because the where 1=0 filter matches nothing. BUNDLE, BAG and
		''' PALLET are not copied at all. Both files are opened SHARE_EXCLUSIVE.
		''' </summary>
		Public Function CompactWithoutSort(ByVal orgDB As String) As Boolean
			'remove addlist and then compact
			Dim newDB As String
			Dim isAccdb As Boolean = True

			newDB = GenerateUniqueFileName(System.IO.Path.GetTempPath(), "", StripButExtension(orgDB))
			Dim dbTypEnum As DBOLE.DatabaseTypeEnum

			If Not ".pjf64".Equals(".pjf64") Then isAccdb = False

			If String.IsNullOrWhiteSpace(orgDB) Then Return False
			Try
				dbTypEnum = DBOLE.DatabaseTypeEnum.Accdb
				If isAccdb Then
					IO.File.WriteAllBytes(newDB, My.Resources.EmptyACCDB)
				Else
					IO.File.WriteAllBytes(newDB, My.Resources.EmptyMDB)
					dbTypEnum = DBOLE.DatabaseTypeEnum.Access2000
				End If


				Using dboOrg As New DBOLE(orgDB, dbTypEnum, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
					Dim tmp As String
					For intI As Integer = 0 To dboOrg.connection.GetSchema("Tables").Rows.Count - 1
						tmp = dboOrg.connection.GetSchema("Tables").Rows(intI)("TABLE_NAME").ToString.ToUpper
						If tmp = "ADDLIST" Then
							dboOrg.Execute("SELECT * INTO [;database=" & newDB & "].[" & tmp & "] FROM [" & tmp & "] where 1=0")
						ElseIf Not (tmp.StartsWith("MSYS")) And (Not (tmp = "BUNDLE")) And (Not (tmp = "BAG")) And (Not (tmp = "PALLET")) Then
							dboOrg.Execute("SELECT * INTO [;database=" & newDB & "].[" & tmp & "] FROM [" & tmp & "]")
						End If
					Next
				End Using

				Using dboNew As New DBOLE(newDB, dbTypEnum, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
					Using dboOrg As New DBOLE(orgDB, dbTypEnum, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
						Dim tmp As String
						For intI As Integer = 0 To dboOrg.connection.GetSchema("Tables").Rows.Count - 1
							tmp = dboOrg.connection.GetSchema("Tables").Rows(intI)("TABLE_NAME").ToString.ToUpper()
							' The uncopied tables are left out. ADDLIST gets its indexes and the
							' VALID text default here, as in the manual compact.
							If Not (tmp.StartsWith("MSYS")) And Not (tmp = "BUNDLE") And Not (tmp = "BAG") And Not (tmp = "PALLET") Then
								dboNew.CopyIndexes(dboOrg, tmp)
								If tmp = "ADDLIST" Then
									'added specific default value because ODBC copy does not copy text default
									dboNew.Execute("ALTER TABLE addlist ALTER COLUMN VALID SET DEFAULT 'U'")
								End If
							End If
						Next
					End Using
				End Using

				' This is reached only after both passes succeed, and the rebuilt file then
				' overwrites orgDB. On any earlier exception, newDB is not moved.
				My.Computer.FileSystem.MoveFile(newDB, orgDB, True)

			Catch ex As Exception
				FileLog(LOG_FILE_GENERIC, ex, "Unable to create compact database to " & newDB)
				Return False
			End Try

			Return True
		End Function
		Sub CreateMDB(ByVal filename As String)
			' Writes the empty MDB template to filename, and File.WriteAllBytes overwrites an
			' existing file.
			IO.File.WriteAllBytes(filename, My.Resources.EmptyMDB)
		End Sub


		Function CreateDatabase(fileName As String, dbType As DBOLE.DatabaseTypeEnum) As Boolean
			' An existing file is deleted first, so the result is a fresh empty database. Any type
			' other than Access 2000 gets the ACCDB template, and True is returned whenever no
			' exception is thrown.
			If System.IO.File.Exists(fileName) Then IO.File.Delete(fileName)

			If dbType = DBOLE.DatabaseTypeEnum.Access2000 Then
				IO.File.WriteAllBytes(fileName, My.Resources.EmptyMDB)
			Else
				IO.File.WriteAllBytes(fileName, My.Resources.EmptyACCDB)
			End If
			Return True
		End Function
	End Module
