' Keeps one mail-processing template at a time and mirrors three template kinds between a remote
' service, a local Access settings database and files with the .tpl extension. Address-mapping and
' generic (form-field) templates live in the TemplateTable and GenericTemplate tables;
' fixed-length templates live as .tpl files under the template path, with separate cache files
' written from server data. A load call fills one of three JSON objects and records which kind is
' active, and update, delete and form-filling methods act on that active kind. Uploads go to the
' service first, and synchronization then rebuilds the local store from the server's list. Option
' Compare Text makes "=", "<>" and InStr on strings case-insensitive here, but List.Contains and
' String.Equals stay case-sensitive.
Option Compare Text

Imports System.IO
Imports System.Data.OleDb
Imports System.Web.Script.Serialization
Imports Microsoft.VisualBasic.FileIO
Imports PdfSharp
Imports System.Data
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Marked Serializable because Clone copies the whole object through BinaryFormatter, so every
''' field type reachable from here must be serializable too.
''' </summary>
<Serializable()> Public Class Template
    Implements ICloneable
    ''' <summary>
    ''' Single-letter action codes sent in the "action" field of each service request: delete,
    ''' update and synchronize.
    ''' </summary>
    Private Const ACTION_DELETE As String = "D"
    Private Const ACTION_UPDATE As String = "U"
    Private Const ACTION_SYNC As String = "S"

    ''' <summary>
    ''' The numeric value of the enum is sent to the service as the "templatetype" string, so
    ''' AddressMapping goes as "1", Generic as "2" and FixedLength as "3"; renumbering changes what
    ''' the server receives.
    ''' </summary>
    Public Enum TemplateType
        None = 0
        AddressMapping = 1
        Generic = 2
        FixedLength = 3
    End Enum

    ''' <summary>
    ''' Values stored in the [type] column of GenericTemplate. Rows with type 1 are the ones
    ''' LoadInternalTemplateNames collects, and AddGenericTemplateToCache picks the value from
    ''' JSONGenericTemplate.IsInternalTemplate.
    ''' </summary>
    Public Const TEMPLATE_TYPE_NORMAL As Int16 = 0
    Public Const TEMPLATE_TYPE_INTERNAL As Int16 = 1

    ''' <summary>
    ''' Substring looked for in a control's Tag; RecurseLoadControls skips any control whose Tag
    ''' contains it, in any letter case.
    ''' </summary>
    Public Const GENERIC_EXCLUDE As String = "excludefromtemplate"
    ''' <summary>
    ''' Column list shared by every TemplateTable select in this class; it must keep the same
    ''' columns as the INSERT in AddAddressTemplateToCache, or rows read back and rows written will
    ''' disagree.
    ''' </summary>
    Private Const FIELDS_TEMPLATETABLE As String = "[TemplateID]," + "[TemplateName]," + "[CustomerOwnerID]," + "[FilesCharacterSet]," + "[RemoveHeader]," + "[isMergedName]," + "[isMergedAddress]," + "[fieldMapNum]," + "[firstName]," + "[LastName]," + "[Name1]," + "[Name2]," + "[Name3]," + "[Name2Merge]," + "[Name3Merge]," + "[Address1]," + "[Address2]," + "[add2Merge]," + "[City]," + "[Province]," + "[PostalCode]," + "[Country]," + "[BagBun]," + "[DMC]," + "[zip_4]," + "[ELOT]," + "[WALK]," + "[Delivery_Point]," + "[Carrier_Route]," + "[Urbanization]," + "[OneFieldCityProvPC]," + "[OneFieldCityProv]," + "[OneFieldPCList]," + "[Language]," + "[English]," + "[French]," + "[FirmCount]," + "[OrigFirm_Name]," + "[Firm_Name]," + "[WEIGHT]," + "[THICKNESS]," + "[WhichCountry]"
    ''' <summary>
    ''' Column list for GenericTemplate selects. That table holds one row per form field, with the
    ''' field name in [Fieldname] and its value in [theValue].
    ''' </summary>
    Private Const FIELDS_GENERICTEMPLATE As String = "[TemplateID]," + "[Templatename]," + "[CustomerOwnerID]," + "[Formname]," + "[Fieldname]," + "[theValue]," + "[type]"

    ''' <summary>
    ''' Only the object that matches LoadedTemplateType holds real data. The other two stay as the
    ''' empty instances ClearTemplate creates, so they are never Nothing after construction.
    ''' </summary>
    Public jsonAddressTemplate As JSONAddressTemplate
    Public jsonGenericTemplate As JSONGenericTemplate
    Public jsonFixedLengthTemplate As JSONFixedLengthTemplate

    Public Property TemplateLoaded As Boolean

    ''' <summary>
    ''' Selects which of the three JSON objects UpdateTemplate, DeleteTemplateOnServer and ToString
    ''' work on. It is set together with TemplateLoaded, and None means nothing usable is loaded.
    ''' </summary>
    Private Property LoadedTemplateType As TemplateType

    ''' <summary>
    ''' The endpoint for every request in this class is C.SERVER_SASWL_URL followed by "Templates".
    ''' </summary>
    Private ReadOnly TemplateURI As Uri

    ''' <summary>
    ''' Filled once by a shared initializer when the type is first used, so internal template names
    ''' added to the database later are not seen. An exception while reading the settings file
    ''' surfaces as a TypeInitializationException on first use of Template.
    ''' </summary>
    Private Shared _InternalTemplates As List(Of String) = LoadInternalTemplateNames()

    Public Shared ReadOnly Property InternalTemplates As List(Of String)
        Get
            Return _InternalTemplates
        End Get
    End Property

    ''' <summary>
    ''' Placeholder label for an unsaved template. Name checks compare against it with "=", so a
    ''' name that differs from it only in letter case is also rejected.
    ''' </summary>
    Public Shared ReadOnly Property STR_NEW_TEMPLATE As String
        Get
            Return Lt("New Template")
        End Get
    End Property


    ''' <summary>
    ''' Every other constructor chains here, so the endpoint is set and the three JSON objects exist
    ''' before any specific template is assigned.
    ''' </summary>
    Public Sub New()
        TemplateURI = New Uri(C.SERVER_SASWL_URL + "Templates")

        ClearTemplate()
    End Sub

    ''' <summary>
    ''' Runs Me.New() first so ClearTemplate's reset comes before the passed template is assigned;
    ''' if the order were reversed, ClearTemplate would overwrite the argument with an empty object.
    ''' </summary>
    Public Sub New(ByRef jsonAddressTemplate As JSONAddressTemplate)
        Me.New()

        Me.jsonAddressTemplate = jsonAddressTemplate
        Me.LoadedTemplateType = TemplateType.AddressMapping
        Me.TemplateLoaded = True
    End Sub

    Public Sub New(ByRef jsonGenericTemplate As JSONGenericTemplate)
        Me.New()

        Me.jsonGenericTemplate = jsonGenericTemplate
        Me.LoadedTemplateType = TemplateType.Generic
        Me.TemplateLoaded = True
    End Sub

    Public Sub New(ByRef jsonFixedLengthTemplate As JSONFixedLengthTemplate)
        Me.New()

        Me.jsonFixedLengthTemplate = jsonFixedLengthTemplate
        Me.LoadedTemplateType = TemplateType.FixedLength
        Me.TemplateLoaded = True
    End Sub

    ''' <summary>
    ''' Resets to "nothing loaded" and replaces all three JSON objects with new empty ones. Callers
    ''' that load a template call this first, so a failed load leaves empty objects rather than
    ''' stale data.
    ''' </summary>
    Public Sub ClearTemplate()
        TemplateLoaded = False
        LoadedTemplateType = TemplateType.None

        jsonAddressTemplate = New JSONAddressTemplate
        jsonGenericTemplate = New JSONGenericTemplate
        jsonFixedLengthTemplate = New JSONFixedLengthTemplate
    End Sub

    ''' <summary>
    ''' Deep copy made by serializing this object to memory and reading it back. The stream is
    ''' rewound to position 0 before Deserialize, because after Serialize it sits at the end and
    ''' nothing would be read.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim binary As New BinaryFormatter
        Dim memory As New MemoryStream
        binary.Serialize(memory, Me)
        memory.Seek(0, SeekOrigin.Begin)

        Return binary.Deserialize(memory)
    End Function

    ''' <summary>
    ''' Delegates to the active JSON object's ToString. The fixed strings cover the cases where
    ''' TemplateLoaded is false, the type is None, or the type value is outside the enum.
    ''' </summary>
    Public Overrides Function ToString() As String
        If TemplateLoaded Then
            Select Case LoadedTemplateType
                Case TemplateType.None
                    Return Lt("Template loaded without type")
                Case TemplateType.AddressMapping
                    Return jsonAddressTemplate.ToString
                Case TemplateType.Generic
                    Return jsonGenericTemplate.ToString
                Case TemplateType.FixedLength
                    Return jsonFixedLengthTemplate.ToString
                Case Else
                    Return Lt("Template loaded with invalid type")
            End Select
        Else
            Return Lt("No Templates Loaded")
        End If
    End Function

    ''' <summary>
    ''' Reads the distinct names of internal generic templates from the local settings database.
    ''' GROUP BY templateName returns a name once even though the table stores one row per field.
    ''' </summary>
    Protected Shared Function LoadInternalTemplateNames() As List(Of String)
        Dim internalTemplates As New List(Of String)

        Using dbImport As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            ' The type filter is concatenated as the number 1, so the query selects rows with TYPE
            ' = 1.
            Using cmd_templates As New OleDbCommand("SELECT templateName FROM GenericTemplate WHERE TYPE = " & TEMPLATE_TYPE_INTERNAL & " GROUP BY templateName", dbImport.connection)
                Using envRS As OleDbDataReader = cmd_templates.ExecuteReader
                    While envRS.Read
                        internalTemplates.Add(FVS(envRS, "templateName"))
                    End While
                End Using
            End Using
        End Using

        Return internalTemplates
    End Function

    ''' <summary>
    ''' Pulls all three template kinds from the server in order, address, generic, fixed-length, and
    ''' rebuilds the local copies. With SyncLocalToServer true, local templates the server lacks are
    ''' uploaded first, so they survive the rebuild. With false they are dropped from the local
    ''' tables, while local .tpl files are left alone.
    ''' </summary>
    Public Sub SynchronizeTemplates(ByVal SyncLocalToServer As Boolean)
        Dim errMSG As String
        Dim jsonParamSerializer As New JavaScriptSerializer
        Dim jsonParam As Byte()
        Dim json_post As Object

        ' Credentials and the software code go with each request; the templatetype string selects
        ' the kind, "1" in this first block.
        json_post = New With {.user = GetUserV5, .password = GetPasswordV5, .scode = GetSoftwareCodeString, .templatetype = CStr(TemplateType.AddressMapping), .action = ACTION_SYNC}
        jsonParam = System.Text.Encoding.UTF8.GetBytes(jsonParamSerializer.Serialize(json_post))

        Try
            ' An exception from the request or the cache rebuild is caught by the empty handler of
            ' this block, so the next kind is still attempted.
            Dim result_post = SendRequest(TemplateURI, jsonParam, "application/json", "POST")

            ' A reply that contains the text "errormessage" ends the whole method with Exit Sub,
            ' so the kinds after this one are not synchronized in that call.
            If result_post.Contains("errormessage") Then
                Exit Sub
            End If

            errMSG = UpdateAddressTemplateCache(result_post, SyncLocalToServer)
            If Not String.IsNullOrWhiteSpace(errMSG) Then
                MsgBox(errMSG, MsgBoxStyle.OkOnly, Lt("Synchronize"))
            End If
        Catch ex As Exception

        End Try

        ' Same request as above for generic templates ("2"); any failure in the first block other
        ' than an error reply still lets this block run.
        json_post = New With {.user = GetUserV5, .password = GetPasswordV5, .scode = GetSoftwareCodeString, .templatetype = CStr(TemplateType.Generic), .action = ACTION_SYNC}
        jsonParam = System.Text.Encoding.UTF8.GetBytes(jsonParamSerializer.Serialize(json_post))

        Try
            Dim result_post = SendRequest(TemplateURI, jsonParam, "application/json", "POST")

            If result_post.Contains("errormessage") Then
                Exit Sub
            End If

            errMSG = UpdateGenericTemplateCache(result_post, SyncLocalToServer)
            If Not String.IsNullOrWhiteSpace(errMSG) Then
                MsgBox(errMSG, MsgBoxStyle.OkOnly, Lt("Synchronize"))
            End If
        Catch ex As Exception

        End Try

        ' Same request for fixed-length templates ("3"). This is the last step, so its handler
        ' ends the method.
        json_post = New With {.user = GetUserV5, .password = GetPasswordV5, .scode = GetSoftwareCodeString, .templatetype = CStr(TemplateType.FixedLength), .action = ACTION_SYNC}
        jsonParam = System.Text.Encoding.UTF8.GetBytes(jsonParamSerializer.Serialize(json_post))

        Try
            Dim result_post = SendRequest(TemplateURI, jsonParam, "application/json", "POST")

            If result_post.Contains("errormessage") Then
                Exit Sub
            End If

            errMSG = UpdateFixedLengthTemplateCache(result_post, SyncLocalToServer)
            If Not String.IsNullOrWhiteSpace(errMSG) Then
                MsgBox(errMSG, MsgBoxStyle.OkOnly, Lt("Synchronize"))
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills the active object from the current reader row. A template counts as loaded only when
    ''' the row gives a TemplateID above 0 and a non-blank name; a row with ID 0 leaves
    ''' TemplateLoaded false and the type None.
    ''' </summary>
    Private Function SetMemberVariables(ByRef envRS As OleDbDataReader, ByVal templateType As TemplateType) As Boolean
        If templateType = TemplateType.AddressMapping Then
            jsonAddressTemplate = New JSONAddressTemplate(envRS)

            TemplateLoaded = jsonAddressTemplate.TemplateID > 0 AndAlso Not String.IsNullOrWhiteSpace(jsonAddressTemplate.TemplateName)
        ElseIf templateType = TemplateType.Generic Then
            jsonGenericTemplate = New JSONGenericTemplate(envRS)

            TemplateLoaded = jsonGenericTemplate.TemplateID > 0 AndAlso Not String.IsNullOrWhiteSpace(jsonGenericTemplate.TemplateName)
        ElseIf templateType = TemplateType.FixedLength Then
            ' Fixed-length templates are not stored in the database, so a reader can never load
            ' one and the result is false.
            TemplateLoaded = False
        Else
            TemplateLoaded = False
        End If

        If TemplateLoaded Then
            LoadedTemplateType = templateType
        Else
            LoadedTemplateType = TemplateType.None
        End If

        Return TemplateLoaded
    End Function

    ''' <summary>
    ''' File-based counterpart of the reader overload; only fixed-length templates load from a file
    ''' path, and the other kinds return false.
    ''' </summary>
    Private Function SetMemberVariables(ByVal filename As String, ByVal templateType As TemplateType) As Boolean
        If templateType = TemplateType.AddressMapping Then
            TemplateLoaded = False
        ElseIf templateType = TemplateType.Generic Then
            TemplateLoaded = False
        ElseIf templateType = TemplateType.FixedLength Then
            jsonFixedLengthTemplate = New JSONFixedLengthTemplate(filename)
            ' Marked loaded without any check on the file's contents; whatever the
            ' JSONFixedLengthTemplate constructor produced from the file is accepted.
            TemplateLoaded = True
        Else
            TemplateLoaded = False
        End If

        If TemplateLoaded Then
            LoadedTemplateType = templateType
        Else
            LoadedTemplateType = TemplateType.None
        End If

        Return TemplateLoaded
    End Function

    ''' <summary>
    ''' Deletes the active template on the service first. Only if the reply's errormessage is blank
    ''' does it remove the local copy and clear this object. A failed request or unparsable reply
    ''' throws to the caller, because nothing here catches it.
    ''' </summary>
    Friend Sub DeleteTemplateOnServer()
        Dim sqlStmt As String = String.Empty
        Dim jsonParamSerializer As New JavaScriptSerializer
        Dim jsonParamStr As String

        ' The SQL text is chosen here, but the local delete runs only after the server confirms,
        ' so an error reply leaves the local data untouched.
        If LoadedTemplateType = TemplateType.AddressMapping Then
            jsonParamStr = jsonParamSerializer.Serialize(jsonAddressTemplate)
            sqlStmt = "DELETE FROM TemplateTable WHERE TemplateName=@templateName"
        ElseIf LoadedTemplateType = TemplateType.Generic Then
            jsonParamStr = jsonParamSerializer.Serialize(jsonGenericTemplate)
            sqlStmt = "DELETE FROM GenericTemplate WHERE Templatename=@templateName AND Formname=@Formname"
        ElseIf LoadedTemplateType = TemplateType.FixedLength Then
            jsonParamStr = jsonParamSerializer.Serialize(jsonFixedLengthTemplate)
            'Only set the JSON param, there is no need for the SQL statement
        Else
            Exit Sub
        End If

        ' The serialized template travels as a JSON string inside the request, so the service
        ' receives the template in the same shape as an update request.
        Dim json_post = New With {.user = GetUserV5, .password = GetPasswordV5, .action = ACTION_DELETE, .templatetype = CStr(CInt(LoadedTemplateType)), .templatedata = jsonParamStr}
        Dim jsonParam As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonParamSerializer.Serialize(json_post))

        Dim result_post = SendRequest(TemplateURI, jsonParam, "application/json", "POST")

        ' The reply is parsed as a JSONSettingResult; a blank errormessage is taken as success.
        Dim rs = jsonParamSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(rs.errormessage) Then
            Select Case LoadedTemplateType
                Case TemplateType.AddressMapping, TemplateType.Generic
                    ' OleDb matches parameters by position rather than by name, so the values
                    ' below are added in the order their placeholders appear in the SQL. Address
                    ' rows are removed by name alone, while generic rows need both name and form,
                    ' because the same template name can exist for different forms.
                    Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                        Using cmd As New OleDbCommand(sqlStmt, db.connection)
                            If LoadedTemplateType = TemplateType.AddressMapping Then
                                cmd.Parameters.Add("@templateName", OleDbType.VarWChar).Value = jsonAddressTemplate.TemplateName
                            ElseIf LoadedTemplateType = TemplateType.Generic Then
                                cmd.Parameters.Add("@templateName", OleDbType.VarWChar).Value = jsonGenericTemplate.TemplateName
                                cmd.Parameters.Add("@Formname", OleDbType.VarWChar).Value = jsonGenericTemplate.FormName
                            End If

                            cmd.ExecuteNonQuery()
                        End Using
                    End Using
                Case TemplateType.FixedLength
                    ' A fixed-length template is removed locally by deleting TemplateName + ".tpl"
                    ' in the template folder; a missing file is skipped.
                    If File.Exists(AddDirSep(GetTemplatePath()) & jsonFixedLengthTemplate.TemplateName & ".tpl") Then
                        File.Delete(AddDirSep(GetTemplatePath()) & jsonFixedLengthTemplate.TemplateName & ".tpl")
                    End If
            End Select

            ' Reached only after a successful server delete, so the object shows nothing loaded
            ' once the template is gone.
            ClearTemplate()
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing, not an empty list, when the settings file is missing, so callers must check
    ''' for Nothing. A database error is reported through GenericException, and the rows read so far
    ''' are still returned.
    ''' </summary>
    Public Shared Function GetAddressTemplateList() As List(Of JSONAddressTemplate)
        Dim resultList As New List(Of JSONAddressTemplate)
        If Not IO.File.Exists(GetSettingsFile) Then
            Return Nothing
        End If

        ' Adds two constant columns to the stored fields: wlloginID as 0 and modified as the
        ' current local time formatted "yyyy-MM-dd HH:mm:ss". The same pair is added in the other
        ' selects of this class, so the returned rows have the same columns.
        Dim sqlgetName As String = "SELECT " & FIELDS_TEMPLATETABLE & ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified FROM TemplateTable ORDER BY TemplateName"
        Try
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using cmd As New OleDbCommand(sqlgetName, db.connection)

                    Using envRS As OleDbDataReader = cmd.ExecuteReader
                        While envRS.Read
                            resultList.Add(New JSONAddressTemplate(envRS))
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:23019"), Lt("From GetAddressTemplateList"), "iAddress™")
        End Try

        Return resultList
    End Function

    ''' <summary>
    ''' Lists the rows of GenericTemplate for one form name. Errors go to GenericException, and the
    ''' partial list is returned.
    ''' </summary>
    Public Shared Function GetGenericTemplateList(ByVal formName As String) As List(Of JSONGenericTemplate)
        Dim resultList As New List(Of JSONGenericTemplate)
        ' Ordering by form, then name, then TemplateID keeps the rows of one template next to each
        ' other.
        Dim sqlgetName As String = "SELECT " & FIELDS_GENERICTEMPLATE & ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified FROM GenericTemplate WHERE Formname=@Formname " & " ORDER BY Formname, Templatename, TemplateID"

        Try
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Dim Cmd_genericTemplate As New OleDbCommand(sqlgetName, db.connection)

                Try
                    Cmd_genericTemplate.Parameters.Clear()
                    Cmd_genericTemplate.Parameters.AddWithValue("@Formname", formName)

                    'Use a datareader to read template information.
                    Using envRS As OleDbDataReader = Cmd_genericTemplate.ExecuteReader
                        While envRS.Read
                            resultList.Add(New JSONGenericTemplate(envRS))
                        End While
                    End Using
                Finally
                    ' The command is not in a Using block, so it is disposed here in Finally,
                    ' whether the read succeeds or throws.
                    If Cmd_genericTemplate IsNot Nothing Then
                        DirectCast(Cmd_genericTemplate, IDisposable).Dispose()
                    End If
                End Try
            End Using
        Catch e1 As Exception
            GenericException(e1, Le("IADD:23020"), Lt("From GetGenericTemplateList"), "iAddress™")
        End Try

        Return resultList
    End Function

    ''' <summary>
    ''' Builds one JSONFixedLengthTemplate per .tpl file in the template folder. A missing folder or
    ''' any error while listing it gives an empty list. Errors thrown by the JSONFixedLengthTemplate
    ''' constructor are not caught here.
    ''' </summary>
    Public Shared Function GetFixedLengthTemplateList() As List(Of JSONFixedLengthTemplate)
        Dim resultList As New List(Of JSONFixedLengthTemplate)
        Dim filenameList As New List(Of String)

        ' Only the directory listing is guarded; the constructor calls in the loop below run
        ' outside the Try.
        Try
            If IO.Directory.Exists(GetTemplatePath) Then
                filenameList.AddRange(IO.Directory.GetFiles(GetTemplatePath, "*.tpl"))
            End If
        Catch ex As Exception
            Return New List(Of JSONFixedLengthTemplate)
        End Try

        For Each templateFile As String In filenameList
            resultList.Add(New JSONFixedLengthTemplate(templateFile))
        Next

        Return resultList
    End Function

    ''' <summary>
    ''' Loads a template by name into this object and returns whether it loaded. Address and generic
    ''' templates come from the settings database and fixed-length ones from TemplateName.tpl. A
    ''' generic load also needs a form name. Any exception is reported through GenericException, and
    ''' the method returns false.
    ''' </summary>
    Public Function SetTemplateByTemplateName(ByVal Name As String, ByVal formName As String, ByVal templateType As TemplateType) As Boolean
        ' This check runs before ClearTemplate, so a blank name or the placeholder label leaves
        ' the currently loaded template untouched.
        If String.IsNullOrWhiteSpace(Name) = True Or STR_NEW_TEMPLATE = Name Then
            Return False
        End If

        ' Cleared before the lookup, so from here on every failure path leaves the object empty
        ' with TemplateLoaded false.
        ClearTemplate()

        Dim sqlStmt As String

        Try
            Select Case templateType
                Case TemplateType.AddressMapping, TemplateType.Generic
                    Using dbConnection As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                        Using cmd As New OleDbCommand With {.Connection = dbConnection.connection}
                            ' An address template is looked up by name only, while a generic one
                            ' needs a non-blank formName as well; a generic request without a form
                            ' returns false, and the object has already been cleared.
                            If templateType = TemplateType.AddressMapping Then
                                jsonAddressTemplate = New JSONAddressTemplate
                                sqlStmt = "SELECT " & FIELDS_TEMPLATETABLE & ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " & " FROM TemplateTable where TemplateName=@templateName"
                                With cmd
                                    .CommandText = sqlStmt
                                    .Parameters.Clear()
                                    .Parameters.AddWithValue("@templateName", Name)
                                End With
                            ElseIf templateType = TemplateType.Generic AndAlso Not String.IsNullOrWhiteSpace(formName) Then
                                jsonGenericTemplate = New JSONGenericTemplate
                                sqlStmt = "SELECT " & FIELDS_GENERICTEMPLATE & ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " & " FROM GenericTemplate WHERE Templatename=@templateName AND Formname=@formName"
                                With cmd
                                    .CommandText = sqlStmt
                                    .Parameters.Clear()
                                    .Parameters.AddWithValue("@templateName", Name)
                                    .Parameters.AddWithValue("@formName", formName)
                                End With
                            Else
                                Return False
                            End If

                            ' Only the first matching row is passed to SetMemberVariables; when no
                            ' row matches, execution falls through to return false.
                            Using envRS As OleDb.OleDbDataReader = cmd.ExecuteReader
                                If envRS.Read Then
                                    Return SetMemberVariables(envRS, templateType)
                                End If
                            End Using
                        End Using
                    End Using
                Case TemplateType.FixedLength
                    ' The file name is built directly from the template name, for example name
                    ' "Labels" becomes Labels.tpl in the template folder.
                    Dim templateFile As String = AddDirSep(GetTemplatePath) & Name & ".tpl"

                    If File.Exists(templateFile) = False Then
                        Exit Select
                    End If

                    ' The file is opened for reading before SetMemberVariables runs, so a file
                    ' that cannot be opened raises an exception, which the outer handler reports.
                    Using sRSTemplate As New StreamReader(templateFile)
                        Return SetMemberVariables(templateFile, templateType)
                    End Using
            End Select
        Catch ex As Exception
            GenericException(ex, Le("IADD:2325"), Lt("Failed to load template"), "iAddress™")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Uploads the active template and, on success, reloads it by name through
    ''' SetTemplateByTemplateName. Nothing is sent when the type does not match or a required name
    ''' is blank, and the result is then an empty string. The returned string is the server's error
    ''' message, empty on success.
    ''' </summary>
    Public Function UpdateTemplate(ByVal syncAfterUpdate As Boolean) As String
        Dim errMSG As String = String.Empty

        If LoadedTemplateType = TemplateType.AddressMapping AndAlso
            Not String.IsNullOrWhiteSpace(jsonAddressTemplate.TemplateName) Then
            errMSG = AddTemplateToServer(jsonAddressTemplate, LoadedTemplateType, syncAfterUpdate)

            If String.IsNullOrWhiteSpace(errMSG) Then
                ' The reload reads the local store, and it calls ClearTemplate first. When
                ' syncAfterUpdate is false and the local table has no matching row yet, the object
                ' therefore ends up with TemplateLoaded false even though the upload succeeded.
                SetTemplateByTemplateName(jsonAddressTemplate.TemplateName, String.Empty, LoadedTemplateType)
            End If
        ElseIf LoadedTemplateType = TemplateType.Generic AndAlso
            Not String.IsNullOrWhiteSpace(jsonGenericTemplate.TemplateName) AndAlso
            Not String.IsNullOrWhiteSpace(jsonGenericTemplate.FormName) Then
            errMSG = AddTemplateToServer(jsonGenericTemplate, LoadedTemplateType, syncAfterUpdate)

            If String.IsNullOrWhiteSpace(errMSG) Then
                SetTemplateByTemplateName(jsonGenericTemplate.TemplateName, jsonGenericTemplate.FormName, LoadedTemplateType)
            End If
        ElseIf LoadedTemplateType = TemplateType.FixedLength AndAlso
            Not String.IsNullOrWhiteSpace(jsonFixedLengthTemplate.TemplateName) Then
            errMSG = AddTemplateToServer(jsonFixedLengthTemplate, LoadedTemplateType, syncAfterUpdate)

            If String.IsNullOrWhiteSpace(errMSG) Then
                SetTemplateByTemplateName(jsonFixedLengthTemplate.TemplateName, String.Empty, LoadedTemplateType)
            End If
        End If

        Return errMSG
    End Function

    ''' <summary>
    ''' Sends an update request ("U") carrying the serialized template and returns the server's
    ''' errormessage, or an empty string. Request or parse failures are not caught here. With
    ''' Synchronize true, a successful upload is followed by a pull-only sync, which refreshes the
    ''' local store without uploading local-only templates.
    ''' </summary>
    Private Function AddTemplateToServer(ByRef jsonObj As Object, ByVal templateType As TemplateType, ByVal Synchronize As Boolean) As String
        Dim jsonSerializer As New JavaScriptSerializer()
        Dim templateJsonStr As String = jsonSerializer.Serialize(jsonObj)
        Dim json_post = New With {.user = GetUserV5, .password = GetPasswordV5, .action = ACTION_UPDATE, .templatetype = CStr(CInt(templateType)), .templatedata = templateJsonStr}
        Dim jsonParam = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(json_post))

        ' Blocks until the service answers; callers such as the cache rebuilds call this while
        ' their database reader is still open.
        Dim result_post = SendRequest(TemplateURI, jsonParam, "application/json", "POST")

        Dim rs = jsonSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If Not String.IsNullOrWhiteSpace(rs.errormessage) Then
            Return rs.errormessage
        End If

        ' Passes false so the follow-up sync does not upload local templates again, which would
        ' otherwise call back into this method for each missing one.
        If Synchronize Then
            SynchronizeTemplates(False)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Replaces the contents of TemplateTable with the server's address templates, optionally
    ''' uploading local-only ones first. It returns an empty string on success or a message on
    ''' failure, and does not throw. An empty reply is treated as an empty server list, so without
    ''' SyncLocalToServer the local table ends up empty.
    ''' </summary>
    Private Function UpdateAddressTemplateCache(ByVal result_post As String, ByVal SyncLocalToServer As Boolean) As String
        Dim JSON_serializer As New JavaScriptSerializer()
        Dim addressTemplateList As List(Of JSONAddressTemplate)

        Try
            addressTemplateList = New List(Of JSONAddressTemplate)
            ' The reply must be a JSON array of address templates; any other shape throws, and the
            ' catch below turns that into the returned message.
            If Not String.IsNullOrWhiteSpace(result_post) Then
                addressTemplateList.AddRange(JSON_serializer.Deserialize(Of JSONAddressTemplate())(result_post))
            End If

            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' A missing table ends the rebuild before any change, with a message naming the
                ' problem.
                If Not db.DoesTableExist("TemplateTable") Then
                    Return Lt("Address template data synchronize failed.") & Environment.NewLine & Lt("Table does not exist.")
                End If

                Dim sqlgetName As String = "SELECT " & FIELDS_TEMPLATETABLE & ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " & " FROM [TemplateTable]"
                Using cmd As New OleDb.OleDbCommand(sqlgetName, db.connection)
                    Using envRS As OleDb.OleDbDataReader = cmd.ExecuteReader
                        While envRS.Read
                            ' Local templates are matched to server ones by name only. Under
                            ' Option Compare Text "Labels" and "LABELS" count as the same
                            ' template, so only one of them is kept.
                            Dim currentJSON As New JSONAddressTemplate(envRS)

                            Dim found As Boolean = False
                            For Each cachedTemplate As JSONAddressTemplate In addressTemplateList
                                If cachedTemplate.TemplateName = currentJSON.TemplateName Then
                                    found = True
                                    Exit For
                                End If
                            Next

                            ' The local template is added to the rebuild list whether or not the
                            ' upload reports an error, so it is kept locally either way.
                            If Not found And SyncLocalToServer Then
                                AddTemplateToServer(currentJSON, TemplateType.AddressMapping, False)
                                addressTemplateList.Add(currentJSON)
                            End If
                        End While
                    End Using
                End Using

                ' The delete and the inserts that follow run as separate commands with no
                ' transaction around them.
                db.Execute("DELETE FROM [TemplateTable]")

                For Each cachedTemplate As JSONAddressTemplate In addressTemplateList
                    AddAddressTemplateToCache(db, cachedTemplate)
                Next
            End Using

            Return String.Empty
        Catch ex As Exception
            Return Lt("Address template synchronize failed.") & Environment.NewLine & ex.ToString
        End Try
    End Function

    Private Sub AddAddressTemplateToCache(ByRef db As DBOLE, ByRef addTmp As JSONAddressTemplate)
        Using cmdInsert As New OleDbCommand("INSERT INTO TemplateTable " &
                                            "([TemplateID]," &
                                            "[TemplateName]," &
                                            "[CustomerOwnerID]," &
                                            "[FilesCharacterSet]," &
                                            "[RemoveHeader]," &
                                            "[isMergedName]," &
                                            "[isMergedAddress]," &
                                            "[fieldMapNum]," &
                                            "[firstName]," &
                                            "[LastName]," &
                                            "[Name1]," &
                                            "[Name2]," &
                                            "[Name3]," &
                                            "[Name2Merge]," &
                                            "[Name3Merge]," &
                                            "[Address1]," &
                                            "[Address2]," &
                                            "[add2Merge]," &
                                            "[City]," &
                                            "[Province]," &
                                            "[PostalCode]," &
                                            "[Country]," &
                                            "[BagBun]," &
                                            "[DMC]," &
                                            "[zip_4]," &
                                            "[ELOT]," &
                                            "[WALK]," &
                                            "[Delivery_Point]," &
                                            "[Carrier_Route]," &
                                            "[Urbanization]," &
                                            "[OneFieldCityProvPC]," &
                                            "[OneFieldCityProv]," &
                                            "[OneFieldPCList]," &
                                            "[Language]," &
                                            "[English]," &
                                            "[French]," &
                                            "[FirmCount]," &
                                            "[OrigFirm_Name]," &
                                            "[Firm_Name]," &
                                            "[WEIGHT]," &
                                            "[THICKNESS]," &
                                            "[WhichCountry]" &
                                            ") VALUES (" &
                                            "@TemplateID, @TemplateName, @CustomerOwnerID, @FilesCharacterSet, @RemoveHeader, @isMergedName, @isMergedAddress, @fieldMapNum, @firstName, @LastName, @Name1, @Name2, @Name3, @Name2Merge, @Name3Merge, @Address1, @Address2, @add2Merge, @City, @Province, @PostalCode, @Country, @BagBun, @DMC, @zip_4, @ELOT, @WALK, @Delivery_Point, @Carrier_Route, @Urbanization, @OneFieldCityProvPC, @OneFieldCityProv, @OneFieldPCList, @Language, @English, @French, @FirmCount, @OrigFirm_Name, @Firm_Name, @WEIGHT, @THICKNESS, @WhichCountry" &
                                            ")", db.connection)
            ' A new command starts with no parameters; clearing here keeps the positional count
            ' exact, 42 values for 42 columns.
            cmdInsert.Parameters.Clear()
            cmdInsert.Parameters.AddWithValue("@TemplateID", addTmp.TemplateID)
            cmdInsert.Parameters.AddWithValue("@TemplateName", NullToDBNull(addTmp.TemplateName))
            cmdInsert.Parameters.AddWithValue("@CustomerOwnerID", addTmp.CustomerOwnerID)
            cmdInsert.Parameters.AddWithValue("@FilesCharacterSet", NullToDBNull(addTmp.FilesCharacterSet))
            cmdInsert.Parameters.AddWithValue("@RemoveHeader", NullToDBNull(addTmp.RemoveHeader))
            cmdInsert.Parameters.AddWithValue("@isMergedName", NullToDBNull(addTmp.IsMergedName))
            cmdInsert.Parameters.AddWithValue("@isMergedAddress", NullToDBNull(addTmp.IsMergedAddress))
            cmdInsert.Parameters.AddWithValue("@fieldMapNum", addTmp.FieldMapNum)
            cmdInsert.Parameters.AddWithValue("@firstName", NullToDBNull(addTmp.FirstName))
            cmdInsert.Parameters.AddWithValue("@LastName", NullToDBNull(addTmp.LastName))
            cmdInsert.Parameters.AddWithValue("@Name1", NullToDBNull(addTmp.Name1))
            cmdInsert.Parameters.AddWithValue("@Name2", NullToDBNull(addTmp.Name2))
            cmdInsert.Parameters.AddWithValue("@Name3", NullToDBNull(addTmp.Name3))
            cmdInsert.Parameters.AddWithValue("@Name2Merge", NullToDBNull(addTmp.Name2Merge))
            cmdInsert.Parameters.AddWithValue("@Name3Merge", NullToDBNull(addTmp.Name3Merge))
            cmdInsert.Parameters.AddWithValue("@Address1", NullToDBNull(addTmp.Address1))
            cmdInsert.Parameters.AddWithValue("@Address2", NullToDBNull(addTmp.Address2))
            cmdInsert.Parameters.AddWithValue("@add2Merge", NullToDBNull(addTmp.Add2Merge))
            cmdInsert.Parameters.AddWithValue("@city", NullToDBNull(addTmp.City))
            cmdInsert.Parameters.AddWithValue("@province", NullToDBNull(addTmp.Province))
            cmdInsert.Parameters.AddWithValue("@postalcode", NullToDBNull(addTmp.PostalCode))
            cmdInsert.Parameters.AddWithValue("@Country", NullToDBNull(addTmp.Country))
            cmdInsert.Parameters.AddWithValue("@BagBun", NullToDBNull(addTmp.BagBun))
            cmdInsert.Parameters.AddWithValue("@DMC", NullToDBNull(addTmp.DMC))
            cmdInsert.Parameters.AddWithValue("@zip_4", NullToDBNull(addTmp.Zip4))
            cmdInsert.Parameters.AddWithValue("@ELOT", NullToDBNull(addTmp.ELOT))
            cmdInsert.Parameters.AddWithValue("@WALK", NullToDBNull(addTmp.WALK))
            cmdInsert.Parameters.AddWithValue("@Delivery_Point", NullToDBNull(addTmp.DeliveryPoint))
            cmdInsert.Parameters.AddWithValue("@Carrier_Route", NullToDBNull(addTmp.CarrierRoute))
            cmdInsert.Parameters.AddWithValue("@Urbanization", NullToDBNull(addTmp.Urbanization))
            cmdInsert.Parameters.AddWithValue("@OneFieldCityProvPC", NullToDBNull(addTmp.OnefieldCityProvPC))
            cmdInsert.Parameters.AddWithValue("@OneFieldCityProv", NullToDBNull(addTmp.OneFieldCityProv))
            cmdInsert.Parameters.AddWithValue("@OneFieldPCList", NullToDBNull(addTmp.OneFieldPCList))
            cmdInsert.Parameters.AddWithValue("@Language", NullToDBNull(addTmp.Language))
            cmdInsert.Parameters.AddWithValue("@ENGLISH", NullToDBNull(addTmp.English))
            cmdInsert.Parameters.AddWithValue("@FRENCH", NullToDBNull(addTmp.French))
            cmdInsert.Parameters.AddWithValue("@FirmCount", NullToDBNull(addTmp.FirmCount))
            cmdInsert.Parameters.AddWithValue("@OrigFirm_Name", NullToDBNull(addTmp.OrigFirmName))
            cmdInsert.Parameters.AddWithValue("@Firm_Name", NullToDBNull(addTmp.FirmName))
            cmdInsert.Parameters.AddWithValue("@WEIGHT", NullToDBNull(addTmp.Weight))
            cmdInsert.Parameters.AddWithValue("@THICKNESS", NullToDBNull(addTmp.Thickness))
            cmdInsert.Parameters.AddWithValue("@WhichCountry", NullToDBNull(addTmp.WhichCountry))

            cmdInsert.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Copies address templates with the given name from an older settings database to the server.
    ''' Each template is uploaded with owner and login IDs 0 and a modified time of now. Upload
    ''' errors are reported through GenericException, and the loop continues with the next row.
    ''' </summary>
    Public Shared Sub CopyAddressTemplate(ByRef dbOld As DBOLE, ByVal templateName As String)
        Dim icount = dbOld.getCountFromSSQL("SELECT Version FROM Version")
        Dim sqlgetName As String = ""

        ' The number comes from getCountFromSSQL on the Version table. Below 39 the select returns
        ' empty strings for ELOT, WALK, WEIGHT, THICKNESS and OrigFirm_Name, so both branches give
        ' the reader the same columns.
        If icount < 39 Then
            sqlgetName = "SELECT [TemplateName], [firstName], [LastName], [Language], [Address1], [Address2], [City], " &
                                "[Province], [PostalCode], [Country], [BagBun], [DMC], [OneFieldCityProvPC], [OneFieldCityProv], [FilesCharacterSet], [RemoveHeader], " &
                                "[Name1], [Name2], [Name3], [isMergedName], [isMergedAddress], [fieldMapNum], [Name2Merge], [Name3Merge], [add2Merge], [English], [French], " &
                                "[FirmCount], [zip_4],  '' as [ELOT], '' as [WALK], '' as [WEIGHT], '' as [THICKNESS], [Delivery_Point], [Carrier_Route], [Urbanization], " &
                                "'' as [OrigFirm_Name], [Firm_Name], [WhichCountry], [OneFieldPCList] " &
                                "FROM TemplateTable WHERE [TemplateName]=@fv1"
        Else
            sqlgetName = "SELECT [TemplateName], [firstName], [LastName], [Language], [Address1], [Address2], [City], " &
                "[Province], [PostalCode], [Country], [BagBun], [DMC], [OneFieldCityProvPC], [OneFieldCityProv], [FilesCharacterSet], [RemoveHeader], " &
                "[Name1], [Name2], [Name3], [isMergedName], [isMergedAddress], [fieldMapNum], [Name2Merge], [Name3Merge], [add2Merge], [English], [French], " &
                "[FirmCount], [zip_4], [ELOT], [WALK], [WEIGHT], [THICKNESS], [Delivery_Point], [Carrier_Route], [Urbanization], " &
                "[OrigFirm_Name], [Firm_Name], [WhichCountry], [OneFieldPCList] " &
                "FROM TemplateTable WHERE [TemplateName]=@fv1"
        End If

        Using cmd As New OleDbCommand(sqlgetName, dbOld.connection)
            cmd.Parameters.Add("@fv1", OleDbType.VarWChar).Value = templateName
            Using envRS As OleDb.OleDbDataReader = cmd.ExecuteReader
                While envRS.Read
                    Dim newTemplateJson As New JSONAddressTemplate
                    newTemplateJson.TemplateName = FVS(envRS, "TemplateName")
                    ' No TemplateID is set here, so the template keeps whatever default
                    ' JSONAddressTemplate gives it, and the upload runs through UpdateTemplate.
                    newTemplateJson.CustomerOwnerID = 0 ' V5 Ownership
                    newTemplateJson.FilesCharacterSet = FVS(envRS, "FilesCharacterSet")
                    newTemplateJson.RemoveHeader = FVS(envRS, "RemoveHeader")
                    newTemplateJson.IsMergedName = FVS(envRS, "isMergedName")
                    newTemplateJson.IsMergedAddress = FVS(envRS, "isMergedAddress")
                    newTemplateJson.FieldMapNum = FVI(envRS, "fieldMapNum")
                    newTemplateJson.FirstName = FVS(envRS, "firstName")
                    newTemplateJson.LastName = FVS(envRS, "LastName")
                    newTemplateJson.Name1 = FVS(envRS, "Name1")
                    newTemplateJson.Name2 = FVS(envRS, "Name2")
                    newTemplateJson.Name3 = FVS(envRS, "Name3")
                    newTemplateJson.Name2Merge = FVS(envRS, "Name2Merge")
                    newTemplateJson.Name3Merge = FVS(envRS, "Name3Merge")
                    newTemplateJson.Address1 = FVS(envRS, "Address1")
                    newTemplateJson.Address2 = FVS(envRS, "Address2")
                    newTemplateJson.Add2Merge = FVS(envRS, "add2Merge")
                    newTemplateJson.City = FVS(envRS, "City")
                    newTemplateJson.Province = FVS(envRS, "Province")
                    newTemplateJson.PostalCode = FVS(envRS, "PostalCode")
                    newTemplateJson.Country = FVS(envRS, "Country")
                    newTemplateJson.BagBun = FVS(envRS, "BagBun")
                    newTemplateJson.DMC = FVS(envRS, "DMC")
                    newTemplateJson.Zip4 = FVS(envRS, "zip_4")
                    newTemplateJson.ELOT = FVS(envRS, "ELOT")
                    newTemplateJson.WALK = FVS(envRS, "WALK")
                    newTemplateJson.DeliveryPoint = FVS(envRS, "Delivery_Point")
                    newTemplateJson.CarrierRoute = FVS(envRS, "Carrier_Route")
                    newTemplateJson.Urbanization = FVS(envRS, "Urbanization")
                    newTemplateJson.OnefieldCityProvPC = FVS(envRS, "OneFieldCityProvPC")
                    newTemplateJson.OneFieldCityProv = FVS(envRS, "OneFieldCityProv")
                    newTemplateJson.OneFieldPCList = FVS(envRS, "OneFieldPCList")
                    newTemplateJson.Language = FVS(envRS, "Language")
                    newTemplateJson.English = FVS(envRS, "English")
                    newTemplateJson.French = FVS(envRS, "French")
                    newTemplateJson.FirmCount = FVS(envRS, "FirmCount")
                    newTemplateJson.OrigFirmName = FVS(envRS, "OrigFirm_Name")
                    newTemplateJson.FirmName = FVS(envRS, "Firm_Name")
                    newTemplateJson.Weight = FVS(envRS, "WEIGHT")
                    newTemplateJson.Thickness = FVS(envRS, "THICKNESS")
                    newTemplateJson.WhichCountry = FVS(envRS, "WhichCountry")

                    newTemplateJson.WlloginID = 0 ' V5 Ownership
                    newTemplateJson.Modified = Date.Now ' V5 Ownership

                    ' The template is wrapped in a new Template so UpdateTemplate sees it as a
                    ' loaded address template; passing false uploads without a follow-up sync for
                    ' each copied row.
                    Dim newTemplate As New Template(newTemplateJson)
                    Dim updateOutput As String = newTemplate.UpdateTemplate(False)

                    If Not String.IsNullOrWhiteSpace(updateOutput) Then
                        ' Only non-blank server messages are reported; an exception from the
                        ' upload request is not caught here and stops the copy.
                        GenericException(Nothing, Lt("Failed to save V4 template to V5.") & vbNewLine & updateOutput)
                    End If
                End While
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Pushes the loaded generic template's field values into the form's controls. It does nothing
    ''' unless a template with a non-blank name is loaded; it does not check LoadedTemplateType.
    ''' </summary>
    Public Sub SetGenericTemplateToForm(ByRef targetForm As System.Windows.Forms.Form)
        If TemplateLoaded AndAlso Not String.IsNullOrWhiteSpace(jsonGenericTemplate.TemplateName) Then
            RecurseLoadControls(targetForm.Controls)
        End If
    End Sub

    ''' <summary>
    ''' Walks the control tree and sets each control whose name is a key in Fields. Controls without
    ''' an entry keep their current value. Str is reused across iterations, but TryGetValue
    ''' overwrites it before each use.
    ''' </summary>
    Private Sub RecurseLoadControls(ByRef controlList As Control.ControlCollection)
        Dim Str As String = ""

        For Each MyControl As Control In controlList

            'Do not Work on any template specific controls
            If InStr(MyControl.Name, "GenericTemplate") > 0 Then Continue For
            'Do not work with Controls that are flagged with ExcludeFromTemplate
            If Not MyControl.Tag Is Nothing Then
                ' Matching is case-insensitive because of Option Compare Text, so a Tag of
                ' "ExcludeFromTemplate" also skips the control.
                If InStr(1, MyControl.Tag.ToString, GENERIC_EXCLUDE) > 0 Then Continue For
            End If

            'Recurse into any tabctrls, groupboxes, or panels
            If TypeOf MyControl Is TabControl Or TypeOf MyControl Is Panel Or TypeOf MyControl Is GroupBox Then
                ' Containers are descended into rather than set; TabPage derives from Panel, so
                ' each page of a tab control is walked as well.
                RecurseLoadControls(MyControl.Controls)
            ElseIf TypeOf MyControl Is RadioButton Then
                ' Checked state comes from YesToBoolean on the stored string; RadioButton and
                ' CheckBox do not inherit from each other, so these two branches never overlap.
                If jsonGenericTemplate.Fields.TryGetValue(MyControl.Name, Str) Then CType(MyControl, RadioButton).Checked = YesToBoolean(Str)
            ElseIf TypeOf MyControl Is CheckBox Then
                If jsonGenericTemplate.Fields.TryGetValue(MyControl.Name, Str) Then CType(MyControl, CheckBox).Checked = YesToBoolean(Str)
            ElseIf TypeOf MyControl Is TextBox Then
                If jsonGenericTemplate.Fields.TryGetValue(MyControl.Name, Str) Then MyControl.Text = Str
            ElseIf TypeOf MyControl Is ComboBox Then
                ' In a single-line If, both statements after Then depend on the condition: the
                ' text is set first, then the same string is used to select a matching item.
                If jsonGenericTemplate.Fields.TryGetValue(MyControl.Name, Str) Then MyControl.Text = Str : CType(MyControl, ComboBox).SelectedItem = Str
            ElseIf TypeOf MyControl Is ListBox Then
                ' A list value is stored as items joined by '|'. For example "North|South|East"
                ' becomes three items, replacing whatever the list held.
                If jsonGenericTemplate.Fields.TryGetValue(MyControl.Name, Str) Then CType(MyControl, ListBox).Items.Clear() : CType(MyControl, ListBox).Items.AddRange(Str.Split("|"c))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves the current state of a form as a generic template on the server and returns the final
    ''' name, or an empty string when the user cancels naming. An existing template with that name
    ''' and form is deleted first. The new one is uploaded and followed by a pull-only sync.
    ''' </summary>
    Public Shared Function SaveGenericTemplate(ByVal templateName As String, ByRef targetForm As System.Windows.Forms.Form, ByVal templateType As TemplateType) As String
        Dim newTemplate As New Template

        ' templateName is passed ByRef, so after this call it holds the name the user confirmed,
        ' which may differ from the one supplied.
        If Not SetGenericTemplateName(templateName, targetForm.Name) Then
            Return String.Empty
        End If

        ' Loads any existing template with this name for this form, so it can be removed before
        ' the new field set is uploaded.
        newTemplate.SetTemplateByTemplateName(templateName, targetForm.Name, TemplateType.Generic)

        If newTemplate.TemplateLoaded Then
            newTemplate.DeleteTemplateOnServer()
        End If

        ' If the delete succeeded, ClearTemplate has already replaced jsonGenericTemplate with a
        ' new empty object; if the server refused the delete, the old object is still here when
        ' the form values are loaded into it.
        newTemplate.jsonGenericTemplate.LoadFromForm(targetForm, templateName)

        newTemplate.TemplateLoaded = True
        newTemplate.LoadedTemplateType = TemplateType.Generic
        ' The flags are set by hand because LoadFromForm does not change them, and UpdateTemplate
        ' only uploads when the type is Generic and the name and form are non-blank. The error
        ' string it returns is not used here.
        newTemplate.UpdateTemplate(True)

        Return templateName
    End Function

    ''' <summary>
    ''' Asks the user until the name is usable: non-blank, not the "New Template" label, and not an
    ''' internal template name. The user must also agree to overwrite any existing template with
    ''' that name on this form. Returns false on Cancel with templateName unchanged; otherwise it
    ''' writes the chosen name back through the ByRef parameter.
    ''' </summary>
    Public Shared Function SetGenericTemplateName(ByRef templateName As String, ByVal formName As String) As Boolean
        Dim newTemplate As New Template
        Dim newTemplateName = templateName

        Do
            ' The label test uses "=" and ignores case, while InternalTemplates.Contains compares
            ' exactly, so an internal name typed in different case passes this check.
            If String.IsNullOrWhiteSpace(newTemplateName) OrElse STR_NEW_TEMPLATE = newTemplateName _
                OrElse InternalTemplates.Contains(newTemplateName) Then

                If InternalTemplates.Contains(newTemplateName) Then
                    ' An internal name is not rejected outright; the prompt is prefilled with
                    ' Lt("Customized"), a space and the trimmed name, so the suggested default is
                    ' a different name.
                    newTemplateName = Lt("Customized") & " " & newTemplateName.Trim
                End If

                Using nn As New FormInputBox
                    ' The prompt is shown again on every pass through the loop while the name
                    ' stays unusable; Cancel is the only way out without a valid name.
                    If nn.InputBox(newTemplateName, Lt("Enter a Name for your template"), Lt("Template Name"), _
                                   newTemplateName) = DialogResult.Cancel Then
                        Return False
                    End If
                End Using
            End If

            If Not String.IsNullOrWhiteSpace(newTemplateName) AndAlso STR_NEW_TEMPLATE <> newTemplateName AndAlso
                       Not InternalTemplates.Contains(newTemplateName) Then

                ' Loading by name is used only as an existence test for this form; the loaded data
                ' itself is thrown away.
                newTemplate.SetTemplateByTemplateName(newTemplateName, formName, Template.TemplateType.Generic)

                If newTemplate.TemplateLoaded Then
                    If MessageBox.Show(Lt("Template already exists, overwrite?"), Lt("Overwrite?"), _
                        MessageBoxButtons.YesNo) <> DialogResult.Yes Then

                        ' Blanking the name makes the loop condition true again, so declining the
                        ' overwrite brings the prompt back instead of returning.
                        newTemplateName = ""
                    Else
                        newTemplate.TemplateLoaded = False
                    End If
                End If
            End If
        Loop While String.IsNullOrWhiteSpace(newTemplateName) OrElse STR_NEW_TEMPLATE = newTemplateName _
            OrElse InternalTemplates.Contains(newTemplateName)

        ' Written back only on success; the Cancel path returns before this line.
        templateName = newTemplateName

        Return True
    End Function

    ''' <summary>
    ''' Generic counterpart of UpdateAddressTemplateCache. The server sends shells that are
    ''' converted to full templates, and the GenericTemplate table is then emptied and refilled.
    ''' Local templates are matched to server ones by both name and form.
    ''' </summary>
    Private Function UpdateGenericTemplateCache(ByVal result_post As String, ByVal SyncLocalToServer As Boolean) As String
        Dim JSON_serializer As New JavaScriptSerializer()
        Dim genericTemplateSList As List(Of JSONGenericTemplateShell)
        Dim genericTemplateList As List(Of JSONGenericTemplate)

        Try
            genericTemplateSList = New List(Of JSONGenericTemplateShell)
            If Not String.IsNullOrWhiteSpace(result_post) Then
                ' The reply must be a JSON array of JSONGenericTemplateShell; each shell is turned
                ' into a JSONGenericTemplate before matching.
                genericTemplateSList.AddRange(JSON_serializer.Deserialize(Of JSONGenericTemplateShell())(result_post))
            End If

            genericTemplateList = New List(Of JSONGenericTemplate)
            For Each templateS In genericTemplateSList
                genericTemplateList.Add(New JSONGenericTemplate(templateS))
            Next

            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                If Not db.DoesTableExist("GenericTemplate") Then
                    Return Lt("Generic template data synchronize failed.") & Environment.NewLine & Lt("Table does not exist.")
                End If

                Dim sqlgetName As String = "SELECT " & FIELDS_GENERICTEMPLATE & ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " & " FROM [GenericTemplate] ORDER BY [Formname], [Templatename]"
                Using cmd As New OleDb.OleDbCommand(sqlgetName, db.connection)
                    Using envRS As OleDb.OleDbDataReader = cmd.ExecuteReader
                        While envRS.Read
                            Dim currentJSON As New JSONGenericTemplate(envRS)

                            Dim found As Boolean = False
                            For Each cachedTemplate As JSONGenericTemplate In genericTemplateList
                                ' Name and form must both match, case-insensitively, so the same
                                ' name saved for two forms counts as two templates.
                                If cachedTemplate.TemplateName = currentJSON.TemplateName AndAlso cachedTemplate.FormName = currentJSON.FormName Then
                                    found = True
                                    Exit For
                                End If
                            Next

                            ' As with address templates, the local one is kept in the rebuild list
                            ' even if the upload returns an error message.
                            If Not found And SyncLocalToServer Then
                                AddTemplateToServer(currentJSON, TemplateType.Generic, False)
                                genericTemplateList.Add(currentJSON)
                            End If
                        End While
                    End Using
                End Using

                ' Everything is deleted before the reinsert; an exception during a later insert is
                ' reported in the returned message, and only the templates inserted before it
                ' remain.
                db.Execute("DELETE FROM [GenericTemplate]")

                For Each cachedTemplate As JSONGenericTemplate In genericTemplateList
                    AddGenericTemplateToCache(db, cachedTemplate)
                Next
            End Using

            Return String.Empty
        Catch ex As Exception
            Return Lt("Generic template synchronize failed.") & Environment.NewLine & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Writes one template as one GenericTemplate row per field, inside a transaction. If an insert
    ''' throws, the Using block disposes the transaction without Commit, which rolls back that
    ''' template's rows. A template with no fields inserts nothing.
    ''' </summary>
    Private Sub AddGenericTemplateToCache(ByRef db As DBOLE, ByRef tmpGen As JSONGenericTemplate)
        ' The command must be bound to this transaction, because OleDb refuses to run a command on
        ' a connection that has an open transaction unless the command belongs to it.
        Using transaction As OleDb.OleDbTransaction = db.connection.BeginTransaction
            Using cmdInsert As New OleDb.OleDbCommand("INSERT INTO GenericTemplate " &
                                                      "([TemplateID]," &
                                                      "[Templatename]," &
                                                      "[CustomerOwnerID]," &
                                                      "[Formname]," &
                                                      "[Fieldname]," &
                                                      "[theValue]," &
                                                      "[type]" &
                                                      ") VALUES (" &
                                                      "@TemplateID, @TemplateName, @CustomerOwnerID, @Formname, " &
                                                      "@Fieldname, @theValue,@type)", db.connection, transaction)

                ' Parameters are rebuilt for each field and added in placeholder order, because
                ' OleDb binds them by position.
                For Each field In tmpGen.Fields

                    cmdInsert.Parameters.Clear()
                    cmdInsert.Parameters.AddWithValue("@TemplateID", tmpGen.TemplateID)
                    cmdInsert.Parameters.AddWithValue("@TemplateName", NullToDBNull(tmpGen.TemplateName))
                    cmdInsert.Parameters.AddWithValue("@CustomerOwnerID", tmpGen.CustomerOwnerID)
                    cmdInsert.Parameters.AddWithValue("@Formname", NullToDBNull(tmpGen.FormName))
                    cmdInsert.Parameters.AddWithValue("@Fieldname", NullToDBNull(field.Key))
                    cmdInsert.Parameters.AddWithValue("@theValue", NullToDBNull(field.Value))

                    ' Each row gets its type from the name and form, so a template saved under an
                    ' internal name is stored as internal (1) and later appears in
                    ' InternalTemplates.
                    If JSONGenericTemplate.IsInternalTemplate(tmpGen.TemplateName, tmpGen.FormName) Then
                        cmdInsert.Parameters.AddWithValue("@type", CInt(TEMPLATE_TYPE_INTERNAL))
                    Else
                        cmdInsert.Parameters.AddWithValue("@type", CInt(TEMPLATE_TYPE_NORMAL))
                    End If

                    cmdInsert.ExecuteNonQuery()
                Next

                'Move transaction commit.
                transaction.Commit()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Copies one generic template from an older database to the server. Two sortation form names
    ''' are merged into one, and several old form names are mapped to new ones before upload. If no
    ''' rows are found, a fatal message is shown and nothing is uploaded.
    ''' </summary>
    Public Shared Sub CopyGenericTemplate(ByRef dbOld As DBOLE, ByVal templateName As String, ByVal formName As String)
        Dim sqlStmt As String
        ' Single quotes are doubled because these values are placed straight into the SQL text; a
        ' name like O'Neil becomes O''Neil inside the literal.
        Dim safeTemplateName As String = Replace(templateName, "'", "''")
        Dim safeFormName As String = Replace(formName, "'", "''")

        ' String.Equals is case-sensitive regardless of Option Compare, so only these exact
        ' spellings take the merged query. That query returns the rows of both forms under the
        ' form name JWiz_frmSortation.
        If formName.Equals("JWiz_frmSortElectronicFiles") OrElse formName.Equals("JWiz_frmSortation") Then
            sqlStmt = "SELECT [Templatename], " & "'JWiz_frmSortation'" & " as " & " [Formname], [Fieldname], " & 
                   "[theValue], [type] FROM GenericTemplate WHERE [Templatename]='" & safeTemplateName & "' and ( [Formname]='JWiz_frmSortElectronicFiles' or [Formname]='JWiz_frmSortation') "
        Else
            sqlStmt = "SELECT [Templatename], [Formname], [Fieldname], " & 
                  "[theValue], [type] FROM GenericTemplate WHERE [Templatename]='" & safeTemplateName & "' and [Formname]='" & safeFormName & "'"
        End If

        ' A row holds one field, so a template with 12 fields yields 12 rows, which are all folded
        ' into one JSONGenericTemplate below.
        Using tempTemplate = dbOld.GetDataTable(sqlStmt)
            If tempTemplate.Rows.Count = 0 Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("Unable to load the information for the template:") & templateName, Lt("Generic Template Import"))
                Exit Sub
            End If

            Dim templateJson As New JSONGenericTemplate With {.TemplateName = templateName, .CustomerOwnerID = 0}
            ' The form name is taken from the first row only; rows are not expected to differ,
            ' since the query filters on a single form or renames both forms to one.
            templateJson.FormName = tempTemplate.Rows(0)("Formname").ToString
            For Each row As DataRow In tempTemplate.Rows
                templateJson.AddToFields(row("Fieldname").ToString, row("theValue").ToString)
            Next


            'Need to replace old sortation form names in old generic templates with the new ones from v4.92.
            'Needed only in v4.92. The scripts will go away.
            If templateJson.FormName = Le("JWiz_frmSortElectronicFiles") Then
                templateJson.FormName = Le("JWiz_frmSortation")
            ElseIf templateJson.FormName.Equals(Le("JWiz_frmSortation2011")) Then
                templateJson.FormName = Le("FormSortation2011")
            ElseIf templateJson.FormName.Equals(Le("frmExportExtraFields")) Then
                templateJson.FormName = Le("FormExportExtraFields2")
            ElseIf templateJson.FormName.Equals(Le("Jwiz_frmExtendedExport")) Then
                templateJson.FormName = Le("FormExtendedExport")
            End If

            ' Uploaded without a follow-up sync; a non-blank server message is reported but does
            ' not stop the caller.
            Dim newTemplate As New Template(templateJson)
            Dim updateOutput As String = newTemplate.UpdateTemplate(False)

            If Not String.IsNullOrWhiteSpace(updateOutput) Then
                GenericException(Nothing, Lt("Failed to save V4 template to V5.") & vbNewLine & updateOutput)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Fixed-length counterpart of the cache rebuilds. It writes a cache file for each template in
    ''' the server list and, when asked, first uploads valid local .tpl files the server lacks.
    ''' Existing cache files for templates absent from the list are not removed, and the local .tpl
    ''' files are not changed.
    ''' </summary>
    Private Function UpdateFixedLengthTemplateCache(ByVal result_post As String, ByVal SyncLocalToServer As Boolean) As String
        Dim jsonParamSerializer As New JavaScriptSerializer
        Dim fixedLengthTemplates As List(Of JSONFixedLengthTemplate)

        Try
            fixedLengthTemplates = New List(Of JSONFixedLengthTemplate)
            If Not String.IsNullOrWhiteSpace(result_post) Then
                ' An empty reply gives an empty list, so only local uploads, if any, reach the
                ' cache step below.
                fixedLengthTemplates.AddRange(jsonParamSerializer.Deserialize(Of JSONFixedLengthTemplate())(result_post))
            End If

            Dim Templates As New List(Of String)
            ' A missing template folder is not an error; it just means there are no local files to
            ' compare.
            If Directory.Exists(GetTemplatePath) Then
                Templates.AddRange(Directory.GetFiles(GetTemplatePath, "*.tpl"))
            End If

            For Each templateFile As String In Templates
                Dim found As Boolean = False
                For Each cachedTemplate As JSONFixedLengthTemplate In fixedLengthTemplates
                    ' Matching uses the file name without folder or extension, so C:\T\Labels.tpl
                    ' matches a server template named "labels", since the comparison ignores case.
                    If cachedTemplate.TemplateName = Path.GetFileNameWithoutExtension(templateFile) Then
                        found = True
                        Exit For
                    End If
                Next

                ' Only files that pass IsValid are uploaded and cached; an invalid local file is
                ' skipped silently.
                If Not found And SyncLocalToServer Then
                    Dim tmpFL As New JSONFixedLengthTemplate(templateFile)
                    If tmpFL.IsValid Then
                        AddTemplateToServer(tmpFL, TemplateType.FixedLength, False)
                        fixedLengthTemplates.Add(tmpFL)
                    End If
                End If
            Next

            ' AddFixedLengthTemplateToCache handles its own exceptions, so one bad template does
            ' not stop the remaining ones from being cached.
            For Each cachedTemplate As JSONFixedLengthTemplate In fixedLengthTemplates
                AddFixedLengthTemplateToCache(cachedTemplate)
            Next

            Return String.Empty
        Catch ex As Exception
            Return Lt("Fixed length template synchronize failed.") & Environment.NewLine & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the template's cache file from its Value lines. Entries that split into exactly
    ''' four comma parts are written as their first two parts, and a final line holds the sum of the
    ''' second and fourth parts of the last entry. Errors are reported through GenericException and
    ''' not rethrown.
    ''' </summary>
    Private Sub AddFixedLengthTemplateToCache(ByRef tmpFL As JSONFixedLengthTemplate)
        Dim bufAr As String()
        Dim tmpAr As String()
        Dim tmpVar As String
        Dim vSize As Integer

        Try
            ' The old cache file is deleted before the writer opens, so nothing from the previous
            ' contents survives.
            If File.Exists(tmpFL.GetCacheFile()) Then
                File.Delete(tmpFL.GetCacheFile())
            End If

            Using sWTmplt As StreamWriter = New StreamWriter(tmpFL.GetCacheFile())
                bufAr = tmpFL.Value

                If (bufAr.Length > 0) Then
                    tmpAr = New String(-1) {}

                    For Each tmpVar In bufAr
                        ' For example "NAME,10,C,25" splits into four parts and is written as
                        ' "NAME" and "10" joined by Le(",").
                        tmpAr = Split(tmpVar, ",")

                        ' Entries with any other number of parts are skipped without a message.
                        If (tmpAr.Length = 4) Then
                            sWTmplt.WriteLine(tmpAr(0) & Le(",") & tmpAr(1))
                        End If
                    Next

                    ' tmpAr still holds the split of the last entry. If that was "NAME,10,C,25"
                    ' and GetAnyInteger reads 10 and 25, the final line is 35; if the last entry
                    ' did not have four parts, no size line is written.
                    If (tmpAr.Length = 4) Then
                        vSize = GetAnyInteger(tmpAr(1)) + GetAnyInteger(tmpAr(3))
                        sWTmplt.WriteLine(vSize.ToString)
                    End If
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2366"))
        End Try
    End Sub
End Class
