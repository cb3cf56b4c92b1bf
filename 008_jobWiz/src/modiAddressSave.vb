' Keeps per-job settings as key/value rows in a table named Save, keyed by Idx with a single Value
' column, and reads them back as typed values. Savers count the rows for a key, then update every
' matching row or insert a new one. Loaders bind the key as a parameter and return a type default
' when no row exists. The path getters look in the loaded job first, when the caller and a
' registry remember flag allow, and fall back to the registry; the path setters write the registry
' and then the job. A file-copy helper completes the module.
Imports System.IO

Imports System
Imports System.Data.OleDb

Module modiAddressSave
    ' not optimized

    Public Sub SaveFieldGeneric(ByVal pIdx As String, ByVal pValue As String, ByRef db As DBOLE)
        ' check if table "save" exists
        If Not db.DoesTableExist("Save") Then Exit Sub

        ' check if entry exists
        Try
            ' The existence check binds Idx through the OleDb positional ? placeholder, so
            ' parameter order matters and the @Idx name plays no part in matching; a null key is
            ' sent as an empty string.
            Using cmd As New OleDbCommand("select count(*) as cc from Save where Idx=?", db.connection)
                cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
                Using rs As OleDbDataReader = cmd.ExecuteReader
                    If rs.Read Then
                        ' A count above zero updates every row with this key; otherwise one row is
                        ' inserted. Unlike the SaveField overloads, the value is not cut to 255
                        ' characters, and any failure, such as a closed connection, is swallowed
                        ' by the empty Catch.
                        If FVI(rs, "CC") > 0 Then
                            ' update entry
                            db.Execute("update Save set [Value]=""" & SQLDoubleQuote(pValue) & """ where Idx=""" & SQLDoubleQuote(pIdx) & """")
                        Else
                            ' create entry
                            db.Execute("insert into Save (Idx, [Value]) select """ & SQLDoubleQuote(pIdx) & """, """ & SQLDoubleQuote(pValue) & """")
                        End If
                    End If
                End Using
            End Using
        Catch
        End Try
    End Sub
    Public Sub UnSaveField(ByVal pIdx As String)
        Try
            ' Deletes every row for the key in the current job's temp database. When no job
            ' database is present, the resulting exception is swallowed, so the call quietly does
            ' nothing.
            ImpFile.DbTemp.Execute("delete from Save where Idx=""" & SQLDoubleQuote(pIdx) & """")
        Catch
        End Try
    End Sub
    Public Sub UnSaveField(ByRef db As DBOLE, ByVal pIdx As String)
        Try
            ' Same delete against a caller-supplied database, with errors swallowed.
            db.Execute("delete from Save where Idx=""" & SQLDoubleQuote(pIdx) & """")
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Deprecated, use SaveField with OLE functions
    ''' </summary>
    <Obsolete("Deprecated, use SaveField with OLE functions")>
    Public Sub SaveField(ByVal pIdx As String, ByVal pValue As String)
        ' Any runtime error jumps to the end of the Sub, so a failed count, update or insert is
        ' never reported to the caller.
        On Error GoTo errHandler
        If ImpFile.DbTemp IsNot Nothing Then
            Dim rstemp As ADODB.Recordset = ImpFile.DbTemp.OpenRecordSet("select count(*) as cc from Save where Idx=""" & SQLDoubleQuote(pIdx) & """")
            If FVIADODB(rstemp.Fields("CC"), 0) > 0 Then
                rstemp.Close()
                ' update entry
                ImpFile.DbTemp.Execute("update Save set [Value]=""" & SQLDoubleQuote(Left(pValue, 255)) & """ where Idx=""" & SQLDoubleQuote(pIdx) & """")
            Else
                rstemp.Close()
                ' create entry
                ImpFile.DbTemp.Execute("insert into Save (Idx, [Value]) select """ & SQLDoubleQuote(pIdx) & """, """ & SQLDoubleQuote(Left(pValue, 255)) & """")
            End If
            rstemp = Nothing
        End If
errHandler:
    End Sub

    Public Sub SaveField(ByRef db As DBOLE, ByVal pIdx As String, ByVal pValue As String)

        ' Returns quietly when there is no database or its connection is not open, instead of
        ' letting the count query throw.
        If db Is Nothing OrElse db.connection.State <> ConnectionState.Open Then Exit Sub
        Try
            Using cmd As New OleDbCommand("select count(*) as CC from Save where Idx=?", db.connection)
                cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
                Using rs As OleDbDataReader = cmd.ExecuteReader
                    If rs.Read Then
                        ' Same update-or-insert as SaveFieldGeneric, but with the 255-character
                        ' cut and without first checking that the Save table exists; a missing
                        ' table ends in the empty Catch.
                        If FVI(rs, "CC") > 0 Then
                            ' update entry
                            db.Execute("update Save set [Value]=""" & SQLDoubleQuote(Left(pValue, 255)) & """ where Idx=""" & SQLDoubleQuote(pIdx) & """")
                        Else
                            ' create entry
                            db.Execute("insert into Save (Idx, [Value]) select """ & SQLDoubleQuote(pIdx) & """, """ & SQLDoubleQuote(Left(pValue, 255)) & """")
                        End If
                    End If
                End Using
            End Using

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Each typed loader reads the Value of the first row for the key and returns a type default
    ''' when there is none, here 0.0. None of the loaders catches errors, so a closed connection or
    ''' a missing Save table reaches the caller. Returning inside the Using blocks still disposes
    ''' the reader and the command.
    ''' </summary>
    Public Function LoadDouble(ByRef db As DBOLE, ByVal pIdx As String) As Double
        Using cmd As New OleDbCommand("select Value from Save where Idx=?", db.connection)
            cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using rs As OleDbDataReader = cmd.ExecuteReader

                If rs.Read Then
                    Return FVD(rs, "Value")
                Else
                    Return 0.0
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Integer variant, where a missing key yields 0; pIdx is ByRef here but is only read.
    ''' </summary>
    Public Function LoadInteger(ByRef db As DBOLE, ByRef pIdx As String) As Integer
        Using cmd As New OleDbCommand("select Value from Save where Idx=?", db.connection)
            cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using rs As OleDbDataReader = cmd.ExecuteReader

                If rs.Read Then
                    Return FVI(rs, "Value")
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Short variant, where a missing key yields 0.
    ''' </summary>
    Public Function LoadShort(ByRef db As DBOLE, ByRef pIdx As String) As Short
        Using cmd As New OleDbCommand("select Value from Save where Idx=?", db.connection)
            cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using rs As OleDbDataReader = cmd.ExecuteReader

                If rs.Read Then
                    Return FVShort(rs, "Value")
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function

    Public Function LoadSingle(ByRef db As DBOLE, ByVal pIdx As String) As Single
        Using cmd As New OleDbCommand("select Value from Save where Idx=?", db.connection)
            cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using rs As OleDbDataReader = cmd.ExecuteReader

                If rs.Read Then
                    Return FVSingle(rs, "Value")
                Else
                    Return 0.0
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' String variant, where a missing key yields String.Empty rather than Nothing.
    ''' </summary>
    Public Function LoadString(ByRef db As DBOLE, ByRef pIdx As String) As String
        Using cmd As New OleDbCommand("select Value from Save where Idx=?", db.connection)
            cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using rs As OleDbDataReader = cmd.ExecuteReader

                If rs.Read Then
                    Return FVS(rs, "Value")
                Else
                    Return String.Empty
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Boolean variant, where a missing key yields False.
    ''' </summary>
    Public Function LoadBoolean(ByRef db As DBOLE, ByVal pIdx As String) As Boolean
        Using cmd As New OleDbCommand("select Value from Save where Idx=?", db.connection)
            cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using rs As OleDbDataReader = cmd.ExecuteReader

                If rs.Read Then
                    Return FVB(rs, "Value")
                Else
                    Return False
                End If
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Only delegates to LoadBoolean, so both read the same stored text the same way.
    ''' </summary>
    Public Function LoadYesNoBoolean(ByRef db As DBOLE, ByRef pIdx As String) As Boolean
        Return LoadBoolean(db, pIdx)
    End Function

    Public Function LoadUSCompany(ByRef db As DBOLE, companyName As String) As Customer

        ' Every key shares this prefix; for companyName "Acme" the CRID is read from the key
        ' soptions.Acme.CRID.
        Dim prefix As String = "soptions." & companyName & "."

        ' Each LoadString call runs its own query, and a missing key gives an empty string, so an
        ' unknown company still yields a Customer with blank fields rather than Nothing.
        Dim c As Customer = New Customer(LoadString(db, prefix & "companyName"))
        c.USMailerID = New Customer.USMailerIDInfo(LoadString(db, prefix & "CRID"), LoadString(db, prefix & "MailerID"))
        c.USPermit = New Customer.USPermitInfo(LoadString(db, prefix & "USPermitNumber"), LoadString(db, prefix & "USPermitZip"))
        With c
            ' The address and contact fields are read only when WLCustomerID is blank right after
            ' construction.
            If String.IsNullOrWhiteSpace(.WLCustomerID) Then
                With c
                    ' Address1 and Address2 are joined by one space and then trimmed, so an empty
                    ' Address2 leaves no trailing space: "12 Main St" and "" give "12 Main St".
                    .Address = Trim(LoadString(db, prefix & "Address1") & Space(1) & LoadString(db, prefix & "Address2"))
                    .City = LoadString(db, prefix & "city")
                    .ProvState = LoadString(db, prefix & "StateProvince")
                    .PCZip = LoadString(db, prefix & "ZipPostal")
                    .ContactName = LoadString(db, prefix & "contactName")
                    .Email = LoadString(db, prefix & "EMail")
                    .Telephone = LoadString(db, prefix & "telephone")
                End With
            End If
        End With
        Return c
    End Function

    Public Function LoadDate(ByRef db As DBOLE, ByVal pIdx As String) As Date
        Using cmd As New OleDbCommand("select Value from Save where Idx=?", db.connection)
            cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using rs As OleDbDataReader = cmd.ExecuteReader

                If rs.Read Then
                    ' The stored text is converted by GetDateFromStandardDate; a missing key
                    ' returns Nothing, which for Date is Date.MinValue.
                    Return GetDateFromStandardDate(FVS(rs, "Value"))
                Else
                    Return Nothing
                End If
            End Using
        End Using
    End Function

    Public Sub SaveUserTestingPath(ByRef value As String)
        ' Writes through the obsolete ADODB SaveField on the current job's temp database, so
        ' nothing is written when no job database is open.
        SaveField("testing_path", value)
    End Sub

    Public Function GetUserTestingPath() As String
        Dim prevPath As String = ""

        ' first lets see if there is a value set in the job
        Dim jobValueExists As Boolean = ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing
        ' The job's own value is consulted only when a job is loaded and its temp database exists.
        If jobValueExists Then
            Dim rs As ADODB.Recordset = Nothing
            ' Errors while reading the job value are ignored and leave prevPath empty, which sends
            ' the lookup on to the registry.
            Try
                Dim sql As String = "SELECT Value FROM Save WHERE Idx='testing_path'"
                rs = ImpFile.DbTemp.OpenRecordSet(sql)
                If Not rs.EOF Then
                    prevPath = FVSADODB(rs.Fields("Value"))
                End If
            Catch ex As Exception
                'do nothing
            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                    rs = Nothing
                End If
            End Try
        End If

        ' if no value for the user path was retrieved, try and get the value from the registry/default settings
        If prevPath = "" Then
            ' Here only an exactly empty string counts as missing, while the other path getters
            ' also treat whitespace as missing.
            prevPath = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", "testing_path", "", True)
            If prevPath = "" Then
                prevPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.UserProfile)
                ' Lets write the default value to the job for future runs.
                If prevPath <> "" Then
                    ' The profile-folder default is written only to the job's Save table, not to
                    ' the registry, so a later call with no job loaded falls through to the
                    ' profile folder again.
                    SaveUserTestingPath(prevPath)
                End If
            End If
        End If

        Return prevPath
    End Function


    ''' <summary>
    ''' True when any row has the key, even if its Value is empty or null; like the loaders, it has
    ''' no error handling.
    ''' </summary>
    Public Function DoesSaveFieldExist(ByRef db As DBOLE, ByVal pIdx As String) As Boolean
        Using cmd As New OleDbCommand("select Value from Save where Idx=?", db.connection)
            cmd.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using rs As OleDbDataReader = cmd.ExecuteReader

                If rs.Read Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function
    '
    ' Added paths for previous searches (for each end-user)
    '
    Public Function GetUserInputPath() As String
        ' The no-argument form checks the job only when a job is loaded with a temp database,
        ' which also guards the ImpFile.DbTemp access in the overload.
        Return GetUserInputPath(ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing)
    End Function
    Public Function GetUserInputPath(checkJobValue As Boolean) As String
        Dim prevPath As String = ""
        'first lets see if there is a value set in the job

        If checkJobValue AndAlso gReg.GetUserInputPathRemember Then
            ' The job value is used only when the caller allows it and the registry's remember
            ' flag for input paths is set; AndAlso skips the flag lookup when checkJobValue is
            ' False.
            Dim rs As ADODB.Recordset = Nothing
            Try
                Dim sql As String = "SELECT Value FROM Save WHERE Idx='input_path'"
                rs = ImpFile.DbTemp.OpenRecordSet(sql)
                If Not rs.EOF Then
                    prevPath = FVSADODB(rs.Fields("Value"))
                End If
            Catch ex As Exception
                'do nothing
            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                    rs = Nothing
                End If
            End Try
        End If

        ' if no value for the user path was retrieved, try and get the value from the registry/default settings
        If String.IsNullOrWhiteSpace(prevPath) Then
            ' A null, empty or whitespace job value falls back to the input path stored in the
            ' registry.
            prevPath = gReg.GetUserInputPath()
        End If

        Return prevPath
    End Function

    Public Function GetUserOutputPath() As String
        ' Output, printing and download paths follow the same job-then-registry order as the input
        ' path, each with its own Save key and remember flag.
        Return GetUserOutputPath(ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing)
    End Function
    Public Function GetUserOutputPath(checkJobValue As Boolean) As String
        Dim prevPath As String = ""
        'first lets see if there is a value set in the job

        If checkJobValue AndAlso gReg.GetUserOutputPathRemember Then
            Dim rs As ADODB.Recordset = Nothing
            Try
                Dim sql As String = "SELECT Value FROM Save WHERE Idx='output_path'"
                ' The output_path key matches the key that SaveUserOutputPath writes.
                rs = ImpFile.DbTemp.OpenRecordSet(sql)
                If Not rs.EOF Then
                    prevPath = FVSADODB(rs.Fields("Value"))
                End If
            Catch ex As Exception
                'do nothing
            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                    rs = Nothing
                End If
            End Try
        End If

        If String.IsNullOrWhiteSpace(prevPath) Then
            prevPath = gReg.GetUserOutputPath()

        End If

        Return prevPath
    End Function

    Public Function GetUserPrintingPath() As String
        Return GetUserPrintingPath(ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing)
    End Function
    Public Function GetUserPrintingPath(checkJobValue As Boolean) As String
        Dim prevPath As String = ""
        'first lets see if there is a value set in the job
        If checkJobValue AndAlso gReg.GetUserPrintingPathRemember Then
            Dim rs As ADODB.Recordset = Nothing
            Try
                ' export_print_path is the key that SaveUserPrintingPath writes, so the two must
                ' stay in step.
                Dim sql As String = "SELECT Value FROM Save WHERE Idx='export_print_path'"
                rs = ImpFile.DbTemp.OpenRecordSet(sql)
                If Not rs.EOF Then
                    prevPath = FVSADODB(rs.Fields("Value"))
                End If
            Catch ex As Exception
                'do nothing
            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                    rs = Nothing
                End If
            End Try
        End If

        If String.IsNullOrWhiteSpace(prevPath) Then
            prevPath = gReg.GetUserPrintingPath()
        End If

        Return prevPath
    End Function

    Public Function GetUserDownloadPath() As String
        Return GetUserDownloadPath(ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing)
    End Function
    Public Function GetUserDownloadPath(checkJobValue As Boolean) As String
        Dim prevPath As String = ""
        'first lets see if there is a value set in the job
        If checkJobValue AndAlso gReg.GetUserDownloadPathRemember Then
            Dim rs As ADODB.Recordset = Nothing
            Try
                Dim sql As String = "SELECT Value FROM Save WHERE Idx='download_path'"
                rs = ImpFile.DbTemp.OpenRecordSet(sql)
                If Not rs.EOF Then
                    prevPath = FVSADODB(rs.Fields("Value"))
                End If
            Catch ex As Exception
                'do nothing
            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                    rs = Nothing
                End If
            End Try
        End If

        If String.IsNullOrWhiteSpace(prevPath) Then
            prevPath = gReg.GetUserDownloadPath()
        End If

        Return prevPath
    End Function


    Public Sub SaveUserInputPath(userInputPath As String)
        ' The registry is always written first. The job copy is added only when a job database is
        ' loaded, through the obsolete SaveField, which stores at most 255 characters.
        gReg.SaveUserInputPath(userInputPath)
        '
        'if a database is loaded ,also save there
        '
        If ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing Then
            ' Uses the same input_path key that GetUserInputPath reads.
            jobWiz.SaveField("input_path", userInputPath)
        End If

    End Sub
    Public Sub SaveUserOutputPath(userOutputPath As String)
        gReg.SaveUserOutputPath(userOutputPath)
        '
        'if a database is loaded ,also save there
        '
        If ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing Then
            jobWiz.SaveField("output_path", userOutputPath)
        End If
    End Sub

    Public Sub SaveUserPrintingPath(userPrintingPath As String)
        gReg.SaveUserPrintingPath(userPrintingPath)
        '
        'if a database is loaded ,also save there
        '
        If ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing Then
            jobWiz.SaveField("export_print_path", userPrintingPath)
        End If
    End Sub
    Public Sub SaveUserDownloadPath(userDownloadPath As String)
        gReg.SaveUserDownloadPath(userDownloadPath)
        '
        'if a database is loaded ,also save there
        '
        If ImpFile IsNot Nothing AndAlso ImpFile.jobLoaded AndAlso ImpFile.DbTemp IsNot Nothing Then
            jobWiz.SaveField("download_path", userDownloadPath)
        End If
    End Sub


    Public Function CopyToTempFile(ByVal oldFile As String, ByVal newFileDir As String, ByVal newFilename As String, ByVal newFileExt As String) As String
        Return CopyToTempFile(oldFile, newFileDir, newFilename, newFileExt, False)
    End Function
    Public Function CopyToTempFile(ByVal oldFile As String, ByVal newFileDir As String, ByVal newFilename As String, ByVal newFileExt As String, clipBOMForTextFiles As Boolean) As String
        'copy the selected file to a temp file in the work dir. Leave file extension out if you want to use the same file extension.

        If Not System.IO.File.Exists(oldFile) Then Return String.Empty
        ' With no extension given, the extension is taken from newFilename and stripped from it,
        ' so the copy keeps newFilename's extension.
        If String.IsNullOrWhiteSpace(newFileExt) Then
            newFileExt = StripButExtension(newFilename)
            newFilename = StripExtension(newFilename)
        End If

        Dim newFile As String

        If Not System.IO.Directory.Exists(newFileDir) Then
            ' Three outcomes share the String return: String.Empty for a missing source file, an
            ' error message for a missing directory, and otherwise the path of the copy. Callers
            ' must tell them apart.
            Return Lt("ERROR") & Le(": ") & Lt("The directory") & Space(1) & newFileDir & Space(1) & Lt("does not exist")
        Else
            ' StripExtension runs again even when newFileExt was passed, so the name's own
            ' extension is replaced by newFileExt.
            newFile = AddDirSep(newFileDir) & StripExtension(newFilename) & newFileExt
        End If

        ' On a name clash, a generated unique name in the same directory is used and the requested
        ' name is dropped.
        If System.IO.File.Exists(newFile) Then newFile = GenerateUniqueFileName(newFileDir, newFileExt)

        If clipBOMForTextFiles Then
            ' When clipBOMForTextFiles is set, CopyTextFileNoBOM makes the copy; otherwise
            ' File.Copy overwrites any file already at newFile.
            CopyTextFileNoBOM(oldFile, newFile, True)
        Else
            File.Copy(oldFile, newFile, True)
        End If

        ' Resets the attributes to normal, clearing any read-only flag the copy may carry from the
        ' source.
        SetAttr(newFile, vbNormal)

        ' Only copies into the work path are recorded. The match is a plain string comparison, so
        ' a differently written path to the same folder is not recorded.
        If newFileDir = GetWorkPath(String.Empty) Then WriteWorkPathRecord(newFile)

        Return newFile
    End Function

End Module
