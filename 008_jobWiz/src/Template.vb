''' <summary>
''' Holds one template of one of three kinds (address mapping, generic form settings or fixed
''' length) and tracks which kind is active through LoadedTemplateType and TemplateLoaded. Templates
''' are read from a local cache: TemplateTable and GenericTemplate in the Access settings database,
''' and .tpl files in the template folder. SetTemplateByTemplateName reads the cache and hands the
''' result to SetMemberVariables. Saving goes through UpdateTemplate and AddTemplateToServer, which
''' post JSON to the server's Templates endpoint. SynchronizeTemplates then pulls each kind from the
''' server and rewrites the cache, and can first upload entries that exist only locally. Generic
''' templates are filled from and applied to WinForms controls, and the V4 regions copy rows from an
''' old database and upload them.
''' </summary>
<Serializable()>
Public Class Template
    Implements ICloneable
    ''' <summary>
    ''' Action codes sent in the "action" field of every POST to TemplateURI: delete, update and
    ''' sync.
    ''' </summary>
    Private Const ACTION_DELETE As String = "D"
    Private Const ACTION_UPDATE As String = "U"
    Private Const ACTION_SYNC As String = "S"
    ''' <summary>
    ''' Values written to the GenericTemplate.type column by AddGenericTemplateToCache;
    ''' LoadInternalTemplateNames reads back only the rows whose type is 1.
    ''' </summary>
    Public Const TEMPLATE_TYPE_NORMAL As Int16 = 0
    Public Const TEMPLATE_TYPE_INTERNAL As Int16 = 1
    ''' <summary>
    ''' RecurseLoadControls skips any control whose Tag contains this text, compared without regard
    ''' to case, along with that control's children.
    ''' </summary>
    Public Const GENERIC_EXCLUDE As String = "excludefromtemplate"

    ''' <summary>
    ''' Column list shared by every SELECT on TemplateTable in this class; each of those queries
    ''' also appends the computed wlloginID and modified columns. AddAddressTemplateToCache spells
    ''' out the same columns in its INSERT, so a column change must be made in both places.
    ''' </summary>
    Private Const FIELDS_TEMPLATETABLE As String = "[TemplateID],[TemplateName],[CustomerOwnerID],[FilesCharacterSet],[RemoveHeader],[isMergedName],[isMergedAddress]," &
            "[fieldMapNum],[firstName],[LastName],[Name1],[Name2],[Name3],[Name2Merge],[Name3Merge]," &
            "[Address1],[Address2],[add2Merge],[City],[Province],[PostalCode],[Country],[BagBun],[DMC],[zip_4],[ELOT],[WALK]," &
            "[Delivery_Point],[Carrier_Route],[Urbanization],[OneFieldCityProvPC],[OneFieldCityProv],[OneFieldPCList],[Language]," &
            "[English],[French],[FirmCount],[OrigFirm_Name],[Firm_Name],[WEIGHT],[THICKNESS],[WhichCountry]"
    ''' <summary>
    ''' Column list for every SELECT on GenericTemplate. One row holds one field of a template, so a
    ''' template is spread over as many rows as it has fields.
    ''' </summary>
    Private Const FIELDS_GENERICTEMPLATE As String = "[TemplateID],[Templatename],[CustomerOwnerID],[Formname],[Fieldname],[theValue],[type]"


    ''' <summary>
    ''' Only the object that matches LoadedTemplateType is meaningful. ClearTemplate refills all
    ''' three with new empty instances, so after construction none of them is Nothing.
    ''' </summary>
    Public jsonAddressTemplate As JSONAddressTemplate
    Public jsonGenericTemplate As JSONGenericTemplate
    Public jsonFixedLengthTemplate As JSONFixedLengthTemplate
    ''' <summary>
    ''' Set by the typed constructors, by SetMemberVariables and directly by SaveGenericTemplate and
    ''' SetGenericTemplateName. ToString and SetGenericTemplateToForm check it before touching the
    ''' template data.
    ''' </summary>
    Public Property TemplateLoaded As Boolean
    ''' <summary>
    ''' Selects which JSON object ToString, DeleteTemplateOnServer and UpdateTemplate act on. It is
    ''' None whenever TemplateLoaded is False after a load through SetMemberVariables.
    ''' </summary>
    Private Property LoadedTemplateType As Template.TemplateType
    ''' <summary>
    ''' Each member's number is sent to the server as a string in the templatetype field; for
    ''' example Generic is sent as "2".
    ''' </summary>
    Enum TemplateType
        None = 0
        AddressMapping = 1
        Generic = 2
        FixedLength = 3
    End Enum

    ''' <summary>
    ''' Every POST in this class goes to this single endpoint, the server URL followed by
    ''' "Templates"; only the templatetype and action fields tell the requests apart.
    ''' </summary>
    Private ReadOnly TemplateURI As Uri = New Uri(C.SERVER_SASWL_URL() & "Templates")


    '' Set all the template names that exist internally here - caution - Note: The templates themselves need to exist on the server to bootstrap for a new customer.
    Public Shared ReadOnly Property InternalTemplates As List(Of String) = LoadInternalTemplateNames()


    ''' <summary>
    ''' Localized placeholder label for a template that has no name yet. SetTemplateByTemplateName
    ''' refuses it, and SetGenericTemplateName treats it as a name that still has to be entered.
    ''' </summary>
    Public Shared ReadOnly Property STR_NEW_TEMPLATE As String
        Get
            ' Lt is applied on every read, so the value follows the current language instead of
            ' being fixed at startup.
            Return Lt("New Template")
        End Get
    End Property


    '' Class Constructors

    Public Sub New()
        ' Leaves the instance empty: state None, not loaded, and all three JSON objects non-null.
        ' The typed constructors rely on this, because they call it first and then overwrite one
        ' object.
        Me.ClearTemplate()
        '' Base Constructor
    End Sub

    ''' <summary>
    ''' Marks the template as loaded without the TemplateID and name checks that SetMemberVariables
    ''' applies. This is what lets the V4 import code upload templates that have no ID yet.
    ''' </summary>
    Public Sub New(ByRef jsonAddressTemplate As JSONAddressTemplate)
        Me.New()
        Me.jsonAddressTemplate = jsonAddressTemplate
        Me.LoadedTemplateType = Template.TemplateType.AddressMapping
        Me.TemplateLoaded = True
    End Sub

    ''' <summary>
    ''' Same pattern as the address constructor: the base constructor runs first, then the generic
    ''' template is installed as the active kind.
    ''' </summary>
    Public Sub New(ByRef jsonGenericTemplate As JSONGenericTemplate)
        Me.New()
        Me.jsonGenericTemplate = jsonGenericTemplate
        Me.LoadedTemplateType = Template.TemplateType.Generic
        Me.TemplateLoaded = True
    End Sub

    ''' <summary>
    ''' Same pattern again, for a fixed length template.
    ''' </summary>
    Public Sub New(ByRef jsonFixedLengthTemplate As JSONFixedLengthTemplate)
        Me.New()
        Me.jsonFixedLengthTemplate = jsonFixedLengthTemplate
        Me.LoadedTemplateType = Template.TemplateType.FixedLength
        Me.TemplateLoaded = True
    End Sub

    ''' <summary>
    ''' Called by the base constructor, by SetTemplateByTemplateName before each load and by
    ''' DeleteTemplateOnServer after a successful delete.
    ''' </summary>
    Public Sub ClearTemplate()
        Me.TemplateLoaded = False
        Me.LoadedTemplateType = Template.TemplateType.None
        Me.jsonAddressTemplate = New JSONAddressTemplate
        Me.jsonGenericTemplate = New JSONGenericTemplate
        Me.jsonFixedLengthTemplate = New JSONFixedLengthTemplate
    End Sub

    ''' <summary>
    ''' Makes a deep copy by writing the whole object graph to a memory stream and reading it back.
    ''' Every field type, including the three JSON template classes, must therefore be serializable
    ''' or this call throws.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone

        Dim MS As New System.IO.MemoryStream
        Dim BF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        BF.Serialize(MS, Me)
        ' The stream must be rewound to position 0 after writing, or Deserialize would start
        ' reading at the end of the data.
        MS.Seek(0, System.IO.SeekOrigin.Begin)
        Return BF.Deserialize(MS)

    End Function

    ''' <summary>
    ''' Reports an empty state with a localized message. Otherwise it delegates to the active JSON
    ''' object, so the text comes from that type's own ToString.
    ''' </summary>
    Public Overrides Function ToString() As String
        If Me.TemplateLoaded Then
            Select Case Me.LoadedTemplateType
                Case Template.TemplateType.None
                    Return Lt("Template loaded without type")
                Case Template.TemplateType.AddressMapping
                    Return jsonAddressTemplate.ToString
                Case Template.TemplateType.Generic
                    Return jsonGenericTemplate.ToString
                Case Template.TemplateType.FixedLength
                    Return jsonFixedLengthTemplate.ToString
                Case Else
                    Return Lt("Template loaded with invalid type")
            End Select
        Else
            Return Lt("No Templates Loaded")

        End If
    End Function

    '' Methods

    Protected Shared Function LoadInternalTemplateNames() As List(Of String)
        ' Loads all distinct templates defined as internal
        Dim templateNames As New List(Of String)

        ' Opens the settings database read-only; the same connection pattern is used throughout
        ' the class.
        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            ' GROUP BY returns each name once, even though a generic template has one row per
            ' field; an internal template with three fields yields three rows but one name.
            Using cmd As New OleDb.OleDbCommand("SELECT templateName FROM GenericTemplate WHERE TYPE = " & Template.TEMPLATE_TYPE_INTERNAL & " GROUP BY templateName", db.connection)
                Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                    Do While rs.Read
                        templateNames.Add(FVS(rs, "templateName"))
                    Loop
                End Using
            End Using
        End Using

        ' An empty list is returned when no internal rows exist; a failure in the query is not
        ' caught here.
        Return templateNames

    End Function


    ''' <summary>
    ''' Runs three independent sync POSTs in order: address, generic, fixed length. An exception in
    ''' one block is swallowed so the next block still runs. A response containing "errormessage"
    ''' ends the whole method, so the remaining kinds are skipped. SyncLocalToServer is passed to
    ''' each cache updater, which decides whether to upload templates that exist only locally.
    ''' </summary>
    Public Sub SynchronizeTemplates(SyncLocalToServer As Boolean)
        Dim strResult As String


        '' Initialize a serializer once, then use it for the duration of this procedure, to save cycles
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer

        '' Address Templates -----------------------
        Dim jsonObj As Object = New With {.user = GetUserV5(), .password = GetPasswordV5(), .scode = GetSoftwareCodeString(), .templatetype = CStr(CInt(Template.TemplateType.AddressMapping)), .action = ACTION_SYNC}
        ' The body is a JSON object with user, password, scode, templatetype and action; for this
        ' first request templatetype is "1" and action is "S".
        Dim data_post As Byte() = System.Text.Encoding.UTF8.GetBytes(serializer.Serialize(jsonObj))

        Dim result_post As String
        Try
            '' POST DATA
            result_post = SendRequest(Me.TemplateURI, data_post, "application/json", "POST")

            ' This is a plain text search on the raw response, not a parse, so any response that
            ' contains the word stops every remaining kind.
            If result_post.Contains("errormessage") Then
                Exit Sub
            End If

            ' The updater returns an empty string on success or a localized message, which is
            ' shown to the user in a box.
            strResult = UpdateAddressTemplateCache(result_post, SyncLocalToServer:=SyncLocalToServer)
            If Not String.IsNullOrWhiteSpace(strResult) Then
                MsgBox(strResult, MsgBoxStyle.OkOnly, Lt("Synchronize"))
            End If

        Catch ex As Exception
            '' Dont break anything if we couldnt reach the server
        End Try


        '' Generic Templates -----------------------
        jsonObj = New With {.user = GetUserV5(), .password = GetPasswordV5(), .scode = GetSoftwareCodeString(), .templatetype = CStr(CInt(Template.TemplateType.Generic)), .action = ACTION_SYNC}
        ' The serializer created above is reused for each request; only templatetype changes
        ' between the three bodies.
        data_post = System.Text.Encoding.UTF8.GetBytes(serializer.Serialize(jsonObj))

        Try
            '' POST DATA
            result_post = SendRequest(Me.TemplateURI, data_post, "application/json", "POST")
            If result_post.Contains("errormessage") Then
                Exit Sub
            End If

            ' Generic templates arrive as shells and are converted inside
            ' UpdateGenericTemplateCache.
            strResult = UpdateGenericTemplateCache(result_post, SyncLocalToServer:=SyncLocalToServer)
            If Not String.IsNullOrWhiteSpace(strResult) Then
                MsgBox(strResult, MsgBoxStyle.OkOnly, Lt("Synchronize"))
            End If

        Catch ex As Exception
            '' Dont break anything if we couldnt reach the server
        End Try


        '' Fixed Length Templates -----------------------
        jsonObj = New With {.user = GetUserV5(), .password = GetPasswordV5(), .scode = GetSoftwareCodeString(), .templatetype = CStr(CInt(Template.TemplateType.FixedLength)), .action = ACTION_SYNC}
        data_post = System.Text.Encoding.UTF8.GetBytes(serializer.Serialize(jsonObj))

        Try
            '' POST DATA
            result_post = SendRequest(Me.TemplateURI, data_post, "application/json", "POST")
            If result_post.Contains("errormessage") Then
                Exit Sub
            End If

            ' Fixed length templates are written as files rather than database rows.
            strResult = UpdateFixedLengthTemplateCache(result_post, SyncLocalToServer:=SyncLocalToServer)
            If Not String.IsNullOrWhiteSpace(strResult) Then
                MsgBox(strResult, MsgBoxStyle.OkOnly, Lt("Synchronize"))
            End If

        Catch ex As Exception
            '' Dont break anything if we couldnt reach the server
        End Try

    End Sub

    ''' <summary>
    ''' Builds the active template from the reader's current row; the caller must already have
    ''' called Read. The template counts as loaded only when it has a positive TemplateID and a
    ''' non-blank name. Fixed length templates are not read from a database, so that case always
    ''' fails here.
    ''' </summary>
    Private Function SetMemberVariables(ByRef envRS As OleDb.OleDbDataReader, templateType As Template.TemplateType) As Boolean

        If templateType = Template.TemplateType.AddressMapping Then
            Me.jsonAddressTemplate = New JSONAddressTemplate(envRS)
            ' For example, a row with TemplateID 0 or a blank name leaves TemplateLoaded False,
            ' and the type is then reset to None below.
            Me.TemplateLoaded = (Me.jsonAddressTemplate.TemplateID > 0 AndAlso Not String.IsNullOrWhiteSpace(Me.jsonAddressTemplate.TemplateName))

        ElseIf templateType = Template.TemplateType.Generic Then
            Me.jsonGenericTemplate = New JSONGenericTemplate(envRS)
            Me.TemplateLoaded = (Me.jsonGenericTemplate.TemplateID > 0 AndAlso Not String.IsNullOrWhiteSpace(Me.jsonGenericTemplate.TemplateName))

        ElseIf templateType = Template.TemplateType.FixedLength Then
            Me.TemplateLoaded = False
        Else
            TemplateLoaded = False
        End If

        ' Keeps the two state fields consistent: a type is recorded only for a template that
        ' loaded.
        If Me.TemplateLoaded Then
            Me.LoadedTemplateType = templateType
        Else
            Me.LoadedTemplateType = Template.TemplateType.None
        End If

        Return Me.TemplateLoaded

    End Function

    ''' <summary>
    ''' File-based overload, used only for fixed length templates. It marks the template loaded once
    ''' the object is built, without checking the file's contents; the other kinds always fail here.
    ''' </summary>
    Private Function SetMemberVariables(filename As String, templateType As Template.TemplateType) As Boolean

        If templateType = Template.TemplateType.AddressMapping Then
            Me.TemplateLoaded = False
        ElseIf templateType = Template.TemplateType.Generic Then
            Me.TemplateLoaded = False
        ElseIf templateType = Template.TemplateType.FixedLength Then
            Me.jsonFixedLengthTemplate = New JSONFixedLengthTemplate(filename)
            Me.TemplateLoaded = True
        Else
            TemplateLoaded = False
        End If

        If Me.TemplateLoaded Then
            Me.LoadedTemplateType = templateType
        Else
            Me.LoadedTemplateType = Template.TemplateType.None
        End If


        Return Me.TemplateLoaded

    End Function

    ''' <summary>
    ''' Posts a delete request that carries the serialized active template. Only if the server reply
    ''' has no errormessage is the local copy removed and the instance cleared. A failed delete
    ''' leaves the cache and this object unchanged. Exceptions from the request or from
    ''' deserializing the reply are not caught here and reach the caller.
    ''' </summary>
    Friend Sub DeleteTemplateOnServer()
        Dim jsonObj As Object
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim templateJSON As String
        Dim sql As String = String.Empty

        If Me.LoadedTemplateType = Template.TemplateType.AddressMapping Then
            templateJSON = serializer.Serialize(Me.jsonAddressTemplate)
            ' Removes every TemplateTable row with this name, so same-named duplicates in the
            ' cache all go together.
            sql = "DELETE FROM TemplateTable WHERE TemplateName=@templateName"

        ElseIf Me.LoadedTemplateType = Template.TemplateType.Generic Then
            templateJSON = serializer.Serialize(Me.jsonGenericTemplate)
            ' Removes every field row of this template for this form only; a template with the
            ' same name on another form is kept.
            sql = "DELETE FROM GenericTemplate WHERE Templatename=@templateName AND Formname=@Formname"

        ElseIf Me.LoadedTemplateType = Template.TemplateType.FixedLength Then
            templateJSON = serializer.Serialize(Me.jsonFixedLengthTemplate)

        Else
            ' Nothing is loaded, so nothing is sent to the server.
            Exit Sub
        End If

        ' Unlike the sync body, this one carries no scode. The template itself travels as a JSON
        ' string nested inside the outer JSON.
        jsonObj = New With {.user = GetUserV5(), .password = GetPasswordV5(), .action = ACTION_DELETE, .templatetype = CStr(CInt(Me.LoadedTemplateType)), .templatedata = templateJSON}


        Dim data_post As Byte() = System.Text.Encoding.UTF8.GetBytes(serializer.Serialize(jsonObj))
        Dim result_post As String = SendRequest(Me.TemplateURI, data_post, "application/json", "POST")

        ' The reply is expected to deserialize to a JSONSettingResult; an empty or blank
        ' errormessage means success.
        Dim response = serializer.Deserialize(Of JSONSettingResult)(result_post)

        If String.IsNullOrWhiteSpace(response.errormessage) Then

            Select Case Me.LoadedTemplateType
                Case Template.TemplateType.AddressMapping,
                     Template.TemplateType.Generic
                    'Delete from local cache as well
                    Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                        ' OleDb binds parameters by position, not by name, so they must be added
                        ' in the order they appear in the SQL: templateName first, then Formname.
                        Using cmd As New OleDb.OleDbCommand(sql, db.connection)
                            If Me.LoadedTemplateType = Template.TemplateType.AddressMapping Then
                                cmd.Parameters.Add("@templateName", OleDb.OleDbType.VarWChar).Value = Me.jsonAddressTemplate.TemplateName
                            ElseIf Me.LoadedTemplateType = Template.TemplateType.Generic Then
                                cmd.Parameters.Add("@templateName", OleDb.OleDbType.VarWChar).Value = Me.jsonGenericTemplate.TemplateName
                                cmd.Parameters.Add("@Formname", OleDb.OleDbType.VarWChar).Value = Me.jsonGenericTemplate.FormName
                            End If
                            cmd.ExecuteNonQuery()
                        End Using
                    End Using


                Case Template.TemplateType.FixedLength
                    ' The file path is built the same way as in SetTemplateByTemplateName: the
                    ' template folder, then the name, then ".tpl".
                    If System.IO.File.Exists(AddDirSep(GetTemplatePath()) & Me.jsonFixedLengthTemplate.TemplateName & ".tpl") Then
                        System.IO.File.Delete(AddDirSep(GetTemplatePath()) & Me.jsonFixedLengthTemplate.TemplateName & ".tpl")
                    End If

            End Select

            ' After a successful delete the instance is left empty, so the caller must load again
            ' before doing anything else with it.
            Me.ClearTemplate()
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when the settings file does not exist, but an empty or partial list when the
    ''' query fails, after the error is reported. Callers must handle both results.
    ''' </summary>
    Public Shared Function GetAddressTemplateList() As List(Of JSONAddressTemplate)
        Dim lstTemplates As New List(Of JSONAddressTemplate)

        If Not System.IO.File.Exists(GetSettingsFile) Then
            Return Nothing
        End If

        '' Define SQL Command

        Dim sql As String = "SELECT " & FIELDS_TEMPLATETABLE &
            ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " &
            "FROM TemplateTable ORDER BY TemplateName"

        ' Rows come back sorted by TemplateName.
        Try
            Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using cmd As New OleDb.OleDbCommand(sql, db.connection)

                    ' Each row read becomes one JSONAddressTemplate.
                    Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader

                        Do While rs.Read
                            lstTemplates.Add(New JSONAddressTemplate(rs))
                        Loop
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ' The error is reported and the loop stops; templates read before the failure are
            ' still returned.
            GenericException(ex, Le("IADD:23019"), Lt("From GetAddressTemplateList"), "iAddress™")
        End Try

        Return lstTemplates
    End Function

    ''' <summary>
    ''' Reads the cached generic rows for one form only, sorted so that rows of the same template
    ''' sit next to each other. Errors are reported and a partial list is returned.
    ''' </summary>
    Public Shared Function GetGenericTemplateList(formName As String) As List(Of JSONGenericTemplate)

        Dim lstTemplates As New List(Of JSONGenericTemplate)
        Try
            Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ' The modified column is not a stored value; it is the current local time inserted
                ' into the SQL as a literal. The same is true of every cache SELECT in this class.
                Using cmd As New OleDb.OleDbCommand("SELECT " & FIELDS_GENERICTEMPLATE & ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " &
                                                "FROM GenericTemplate WHERE Formname=@Formname  ORDER BY Formname, Templatename, TemplateID", db.connection)
                    cmd.Parameters.Clear()
                    ' One positional parameter fills the single placeholder in the query.
                    cmd.Parameters.AddWithValue("@Formname", formName)

                    Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader

                        Do While rs.Read
                            lstTemplates.Add(New JSONGenericTemplate(rs))
                        Loop
                    End Using
                End Using
            End Using

        Catch ex As Exception
            GenericException(ex, Le("IADD:23020"), Lt("From GetGenericTemplateList"), "iAddress™")
        End Try

        Return lstTemplates
    End Function

    ''' <summary>
    ''' Lists the .tpl files in the template folder. A missing folder or a failure while listing
    ''' gives an empty list. Exceptions thrown while building a template from one file are not
    ''' caught here.
    ''' </summary>
    Public Shared Function GetFixedLengthTemplateList() As List(Of JSONFixedLengthTemplate)

        Dim lstTemplates As New List(Of JSONFixedLengthTemplate)
        Dim strFiles As New List(Of String)

        Try
            If System.IO.Directory.Exists(GetTemplatePath()) Then
                strFiles.AddRange(System.IO.Directory.GetFiles(GetTemplatePath(), "*.tpl"))
            End If
        Catch ex As Exception
            Return New List(Of JSONFixedLengthTemplate)
        End Try
        For Each strFile As String In strFiles
            lstTemplates.Add(New JSONFixedLengthTemplate(strFile))
        Next

        Return lstTemplates
    End Function
    ''' <summary>
    ''' Loads a template from the local cache only, never from the server. It returns True only if
    ''' SetMemberVariables accepted the data. A blank name or the new-template label returns False
    ''' without clearing the current state. Any other call clears the instance first, so every later
    ''' failure leaves it empty.
    ''' </summary>
    Public Function SetTemplateByTemplateName(Name As String, formName As String, templateType As Template.TemplateType) As Boolean

        If String.IsNullOrWhiteSpace(Name) Or STR_NEW_TEMPLATE = Name Then
            Return False
        End If
        ' From here on, any failure leaves the instance in the None state rather than holding the
        ' previous template.
        Me.ClearTemplate()


        Try

            Select Case templateType
                Case Template.TemplateType.AddressMapping,
                     Template.TemplateType.Generic

                    Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                        Using cmd As New OleDb.OleDbCommand With {.Connection = db.connection}


                            ' Address templates are looked up by name alone; formName is ignored
                            ' for them.
                            If templateType = Template.TemplateType.AddressMapping Then
                                Me.jsonAddressTemplate = New JSONAddressTemplate
                                cmd.CommandText = "SELECT " & FIELDS_TEMPLATETABLE &
                                    ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " &
                                    " FROM TemplateTable where TemplateName=@templateName"
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@templateName", Name)

                            ElseIf templateType = Template.TemplateType.Generic AndAlso Not String.IsNullOrWhiteSpace(formName) Then
                                Me.jsonGenericTemplate = New JSONGenericTemplate
                                cmd.CommandText = "SELECT " & FIELDS_GENERICTEMPLATE &
                                    ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " &
                                    " FROM GenericTemplate WHERE Templatename=@templateName AND Formname=@formName"
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@templateName", Name)
                                cmd.Parameters.AddWithValue("@formName", formName)

                            Else
                                ' Invalid templatetype request
                                Return False
                            End If

                            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                                ' Only the first Read is made here. When no row matches, execution
                                ' falls through and the method returns False.
                                If rs.Read Then
                                    Return SetMemberVariables(rs, templateType)
                                End If
                            End Using
                        End Using
                    End Using
                Case Template.TemplateType.FixedLength
                    ' Fixed Length Templates
                    Dim strFilename As String = AddDirSep(GetTemplatePath()) & Name & ".tpl"

                    If System.IO.File.Exists(strFilename) Then
                        Using TF As New System.IO.StreamReader(strFilename)
                            Return SetMemberVariables(strFilename, templateType)
                        End Using
                    End If
            End Select

        Catch ex As Exception
            ' The error is reported to the user and the method returns False.
            GenericException(ex, Le("IADD:2325"), Lt("Failed to load template"), "iAddress™")
        End Try

        Return False

    End Function


    ''' <summary>
    ''' Uploads the active template and returns the server's error message, or an empty string. The
    ''' empty string is also returned when nothing qualifies, such as a blank name, a generic
    ''' template without a form name, or the None type, so an empty result does not prove anything
    ''' was sent.
    ''' </summary>
    Public Function UpdateTemplate(syncAfterUpdate As Boolean) As String
        Dim response As String = String.Empty
        Dim jsonObj As Object

        If Me.LoadedTemplateType = Template.TemplateType.AddressMapping AndAlso
            Not String.IsNullOrWhiteSpace(Me.jsonAddressTemplate.TemplateName) Then

            jsonObj = Me.jsonAddressTemplate
            response = AddTemplateToServer(jsonObj, Me.LoadedTemplateType, Synchronize:=syncAfterUpdate)
            ' The template is reloaded from the cache after success. With syncAfterUpdate False
            ' the cache was not refreshed, so the reload sees only what the cache already held. If
            ' the name is not cached yet, the reload clears this instance.
            If String.IsNullOrWhiteSpace(response) Then
                '' Update this variable to point to what this file exists on the server as
                Me.SetTemplateByTemplateName(Name:=Me.jsonAddressTemplate.TemplateName, formName:=String.Empty, templateType:=Me.LoadedTemplateType)
            End If

        ElseIf Me.LoadedTemplateType = Template.TemplateType.Generic AndAlso
            Not String.IsNullOrWhiteSpace(Me.jsonGenericTemplate.TemplateName) AndAlso
            Not String.IsNullOrWhiteSpace(Me.jsonGenericTemplate.FormName) Then

            jsonObj = Me.jsonGenericTemplate
            response = AddTemplateToServer(jsonObj, Me.LoadedTemplateType, Synchronize:=syncAfterUpdate)
            If String.IsNullOrWhiteSpace(response) Then
                '' Update this variable to point to what this file exists on the server as
                Me.SetTemplateByTemplateName(Name:=Me.jsonGenericTemplate.TemplateName, formName:=Me.jsonGenericTemplate.FormName, templateType:=Me.LoadedTemplateType)
            End If

        ElseIf Me.LoadedTemplateType = Template.TemplateType.FixedLength AndAlso
            Not String.IsNullOrWhiteSpace(Me.jsonFixedLengthTemplate.TemplateName) Then

            jsonObj = Me.jsonFixedLengthTemplate
            response = AddTemplateToServer(jsonObj, Me.LoadedTemplateType, Synchronize:=syncAfterUpdate)
            If String.IsNullOrWhiteSpace(response) Then
                '' Update this variable to point to what this file exists on the server as
                Me.SetTemplateByTemplateName(Name:=Me.jsonFixedLengthTemplate.TemplateName, formName:=String.Empty, templateType:=Me.LoadedTemplateType)
            End If

        End If

        Return response      '' Empty string if successful
    End Function

    ''' <summary>
    ''' Serializes the template, posts it with the update action and returns the server's
    ''' errormessage, or an empty string on success. When Synchronize is True, a successful upload
    ''' is followed by a pull-only sync, SynchronizeTemplates(False), which rebuilds the local cache
    ''' from the server.
    ''' </summary>
    Private Function AddTemplateToServer(ByRef jsonObj As Object, templateType As Template.TemplateType, Synchronize As Boolean) As String

        Dim updateObj As Object
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim templateJSON As String = serializer.Serialize(jsonObj)
        ' templatedata carries the template as a JSON string nested inside the outer JSON object.
        updateObj = New With {.user = GetUserV5(), .password = GetPasswordV5(), .action = ACTION_UPDATE, .templatetype = CStr(CInt(templateType)), .templatedata = templateJSON}

        Dim data_post As Byte() = System.Text.Encoding.UTF8.GetBytes(serializer.Serialize(updateObj))
        Dim result_post As String = SendRequest(Me.TemplateURI, data_post, "application/json", "POST")

        Dim response = serializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(response.errormessage) Then
            If Synchronize Then
                Me.SynchronizeTemplates(False)
            End If
        Else
            Return response.errormessage
        End If

        Return String.Empty
    End Function


    ''' <summary>
    ''' Makes the server list the new content of TemplateTable, matching templates by TemplateName
    ''' only. For example, if the server has A and B and the cache has B and C: with
    ''' SyncLocalToServer True, C is uploaded and the table is rewritten with A, B and C; with False
    ''' it is rewritten with only A and B. Errors are returned as a message, not thrown.
    ''' </summary>
    Private Function UpdateAddressTemplateCache(result_post As String, SyncLocalToServer As Boolean) As String
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim tmpList As List(Of JSONAddressTemplate)
        Dim cacheID As String

        Try
            tmpList = New List(Of JSONAddressTemplate)
            ' An empty response gives an empty list. With SyncLocalToServer False, that empties
            ' the table.
            If Not String.IsNullOrWhiteSpace(result_post) Then
                tmpList.AddRange(serializer.Deserialize(Of JSONAddressTemplate())(result_post))
            End If

            Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' A missing table stops the sync with a message before anything is deleted.
                If db.DoesTableExist("TemplateTable") = False Then
                    Return Lt("Address template data synchronize failed.") & Environment.NewLine & Lt("Table does not exist.")
                End If

                cacheID = "SELECT " & FIELDS_TEMPLATETABLE &
                    ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " &
                    " FROM [TemplateTable]"
                Using cmd As New OleDb.OleDbCommand(cacheID, db.connection)
                    Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                        Do While rs.Read
                            Dim addresstemplate As New JSONAddressTemplate(rs)
                            Dim bFound As Boolean = False
                            ' A linear search per cached row, so the cost grows with the number of
                            ' cached templates times the number of server templates.
                            For Each tmpAddressTemplate As JSONAddressTemplate In tmpList
                                If tmpAddressTemplate.TemplateName = addresstemplate.TemplateName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If bFound = False And SyncLocalToServer Then
                                ' The upload result is ignored; the local template is kept in the
                                ' list even if the server refused it.
                                AddTemplateToServer(addresstemplate, Template.TemplateType.AddressMapping, False)
                                tmpList.Add(addresstemplate)
                            End If
                        Loop
                    End Using
                End Using

                ' Rows are deleted and then reinserted one by one, outside any transaction. If an
                ' insert throws, the catch returns its message and the table keeps only the rows
                ' inserted so far.
                db.Execute("DELETE FROM [TemplateTable]")
                For Each tmpAddressTemplate As JSONAddressTemplate In tmpList
                    AddAddressTemplateToCache(db, tmpAddressTemplate)
                Next
            End Using

            Return String.Empty
        Catch ex As Exception
            Return Lt("Address template synchronize failed.") & Environment.NewLine & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Inserts one cached address template row. Because OleDb binds by position, the parameters
    ''' below must stay in the same order as the VALUES list.
    ''' </summary>
    Private Sub AddAddressTemplateToCache(ByRef db As DBOLE, ByRef addTmp As JSONAddressTemplate)
        Using cmd As New OleDb.OleDbCommand("INSERT INTO TemplateTable ([TemplateID],[TemplateName],[CustomerOwnerID],[FilesCharacterSet]," +
                                            "[RemoveHeader],[isMergedName],[isMergedAddress],[fieldMapNum],[firstName],[LastName],[Name1]," +
                                            "[Name2],[Name3],[Name2Merge],[Name3Merge],[Address1],[Address2],[add2Merge],[City],[Province]," +
                                            "[PostalCode],[Country],[BagBun],[DMC],[zip_4],[ELOT],[WALK],[Delivery_Point]," +
                                            "[Carrier_Route],[Urbanization],[OneFieldCityProvPC],[OneFieldCityProv],[OneFieldPCList]," +
                                            "[Language],[English],[French],[FirmCount],[OrigFirm_Name],[Firm_Name],[WEIGHT]," +
                                            "[THICKNESS],[WhichCountry]) " &
                                            "VALUES (@TemplateID, @TemplateName, @CustomerOwnerID, @FilesCharacterSet, @RemoveHeader, " +
                                            "@isMergedName, @isMergedAddress, @fieldMapNum, @firstName, @LastName, @Name1, @Name2, " +
                                            "@Name3, @Name2Merge, @Name3Merge, @Address1, @Address2, @add2Merge, @City, @Province, " +
                                            "@PostalCode, @Country, @BagBun, @DMC, @zip_4, @ELOT, @WALK, @Delivery_Point, " +
                                            "@Carrier_Route, @Urbanization, @OneFieldCityProvPC, @OneFieldCityProv, @OneFieldPCList, " +
                                            "@Language, @English, @French, @FirmCount, @OrigFirm_Name, @Firm_Name, @WEIGHT, " +
                                            "@THICKNESS, @WhichCountry)",
                                            db.connection)
            ' TemplateID, CustomerOwnerID and FieldMapNum are passed as they are; every other
            ' value goes through NullToDBNull.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@TemplateID", addTmp.TemplateID)
            cmd.Parameters.AddWithValue("@TemplateName", NullToDBNull(addTmp.TemplateName))
            cmd.Parameters.AddWithValue("@CustomerOwnerID", addTmp.CustomerOwnerID)
            cmd.Parameters.AddWithValue("@FilesCharacterSet", NullToDBNull(addTmp.FilesCharacterSet))
            cmd.Parameters.AddWithValue("@RemoveHeader", NullToDBNull(addTmp.RemoveHeader))
            cmd.Parameters.AddWithValue("@isMergedName", NullToDBNull(addTmp.IsMergedName))
            cmd.Parameters.AddWithValue("@isMergedAddress", NullToDBNull(addTmp.IsMergedAddress))
            cmd.Parameters.AddWithValue("@fieldMapNum", addTmp.FieldMapNum)
            cmd.Parameters.AddWithValue("@firstName", NullToDBNull(addTmp.FirstName))
            cmd.Parameters.AddWithValue("@LastName", NullToDBNull(addTmp.LastName))
            cmd.Parameters.AddWithValue("@Name1", NullToDBNull(addTmp.Name1))
            cmd.Parameters.AddWithValue("@Name2", NullToDBNull(addTmp.Name2))
            cmd.Parameters.AddWithValue("@Name3", NullToDBNull(addTmp.Name3))
            cmd.Parameters.AddWithValue("@Name2Merge", NullToDBNull(addTmp.Name2Merge))
            cmd.Parameters.AddWithValue("@Name3Merge", NullToDBNull(addTmp.Name3Merge))
            cmd.Parameters.AddWithValue("@Address1", NullToDBNull(addTmp.Address1))
            cmd.Parameters.AddWithValue("@Address2", NullToDBNull(addTmp.Address2))
            cmd.Parameters.AddWithValue("@add2Merge", NullToDBNull(addTmp.Add2Merge))
            ' These parameter names differ in case from the placeholders, which works only because
            ' OleDb ignores the names and binds by position.
            cmd.Parameters.AddWithValue("@city", NullToDBNull(addTmp.City))
            cmd.Parameters.AddWithValue("@province", NullToDBNull(addTmp.Province))
            cmd.Parameters.AddWithValue("@postalcode", NullToDBNull(addTmp.PostalCode))
            cmd.Parameters.AddWithValue("@Country", NullToDBNull(addTmp.Country))
            cmd.Parameters.AddWithValue("@BagBun", NullToDBNull(addTmp.BagBun))
            cmd.Parameters.AddWithValue("@DMC", NullToDBNull(addTmp.DMC))
            cmd.Parameters.AddWithValue("@zip_4", NullToDBNull(addTmp.Zip4))
            cmd.Parameters.AddWithValue("@ELOT", NullToDBNull(addTmp.ELOT))
            cmd.Parameters.AddWithValue("@WALK", NullToDBNull(addTmp.WALK))
            cmd.Parameters.AddWithValue("@Delivery_Point", NullToDBNull(addTmp.DeliveryPoint))
            cmd.Parameters.AddWithValue("@Carrier_Route", NullToDBNull(addTmp.CarrierRoute))
            cmd.Parameters.AddWithValue("@Urbanization", NullToDBNull(addTmp.Urbanization))
            cmd.Parameters.AddWithValue("@OneFieldCityProvPC", NullToDBNull(addTmp.OnefieldCityProvPC))
            cmd.Parameters.AddWithValue("@OneFieldCityProv", NullToDBNull(addTmp.OneFieldCityProv))
            cmd.Parameters.AddWithValue("@OneFieldPCList", NullToDBNull(addTmp.OneFieldPCList))
            cmd.Parameters.AddWithValue("@Language", NullToDBNull(addTmp.Language))
            cmd.Parameters.AddWithValue("@ENGLISH", NullToDBNull(addTmp.English))
            cmd.Parameters.AddWithValue("@FRENCH", NullToDBNull(addTmp.French))
            cmd.Parameters.AddWithValue("@FirmCount", NullToDBNull(addTmp.FirmCount))
            cmd.Parameters.AddWithValue("@OrigFirm_Name", NullToDBNull(addTmp.OrigFirmName))
            cmd.Parameters.AddWithValue("@Firm_Name", NullToDBNull(addTmp.FirmName))
            cmd.Parameters.AddWithValue("@WEIGHT", NullToDBNull(addTmp.Weight))
            cmd.Parameters.AddWithValue("@THICKNESS", NullToDBNull(addTmp.Thickness))
            cmd.Parameters.AddWithValue("@WhichCountry", NullToDBNull(addTmp.WhichCountry))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

#Region "V4 Import Code"
    ''' <summary>
    ''' Reads every TemplateTable row with this name from an old database, rebuilds each as a
    ''' JSONAddressTemplate and uploads it with UpdateTemplate(False), without a sync afterwards.
    ''' Upload errors are reported for each row and the loop goes on.
    ''' </summary>
    Public Shared Sub CopyAddressTemplate(ByRef dbOld As DBOLE, templateName As String)
        Dim dbVersion As Long
        Dim addressSQL As String = ""

        ' When the Version value is below 39, the query supplies empty strings for ELOT, WALK,
        ' WEIGHT, THICKNESS and OrigFirm_Name instead of reading those columns.
        dbVersion = dbOld.getCountFromSSQL("SELECT Version FROM Version")
        If dbVersion < 39 Then
            addressSQL = "SELECT [TemplateName], [firstName], [LastName], [Language], [Address1], [Address2], [City], [Province]," &
                    " [PostalCode], [Country], [BagBun], [DMC], [OneFieldCityProvPC], [OneFieldCityProv], [FilesCharacterSet], [RemoveHeader]," &
                    " [Name1], [Name2], [Name3], [isMergedName], [isMergedAddress], [fieldMapNum], [Name2Merge], [Name3Merge], [add2Merge]," &
                    " [English], [French], [FirmCount], [zip_4],  '' as [ELOT], '' as [WALK], '' as [WEIGHT]," &
                    " '' as [THICKNESS], [Delivery_Point], [Carrier_Route], [Urbanization], '' as [OrigFirm_Name]," &
                    " [Firm_Name], [WhichCountry], [OneFieldPCList] FROM TemplateTable WHERE [TemplateName]=@fv1"
        Else
            addressSQL = "SELECT [TemplateName], [firstName], [LastName], [Language], [Address1], [Address2], [City], [Province]," &
                    " [PostalCode], [Country], [BagBun], [DMC], [OneFieldCityProvPC], [OneFieldCityProv], [FilesCharacterSet], [RemoveHeader]," &
                    " [Name1], [Name2], [Name3], [isMergedName], [isMergedAddress], [fieldMapNum], [Name2Merge], [Name3Merge], [add2Merge]," &
                    " [English], [French], [FirmCount], [zip_4], [ELOT], [WALK], [WEIGHT]," &
                    " [THICKNESS], [Delivery_Point], [Carrier_Route], [Urbanization], [OrigFirm_Name]," &
                    " [Firm_Name], [WhichCountry], [OneFieldPCList] FROM TemplateTable WHERE [TemplateName]=@fv1"

        End If


        Using cmd As New OleDb.OleDbCommand(addressSQL, dbOld.connection)
            ' The name is bound as a parameter here, unlike the string-built SQL in
            ' CopyGenericTemplate.
            cmd.Parameters.Add("@fv1", OleDb.OleDbType.VarWChar).Value = templateName
            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                Do While rs.Read
                    Dim tmpAddress As New JSONAddressTemplate
                    With rs
                        tmpAddress.TemplateName = FVS(rs, "TemplateName")
                        ' TemplateID is never set, so it keeps the default of a new object; the
                        ' typed constructor below still accepts the template as loaded.
                        tmpAddress.CustomerOwnerID = 0
                        tmpAddress.FilesCharacterSet = FVS(rs, "FilesCharacterSet")
                        tmpAddress.RemoveHeader = FVS(rs, "RemoveHeader")
                        tmpAddress.IsMergedName = FVS(rs, "isMergedName")
                        tmpAddress.IsMergedAddress = FVS(rs, "isMergedAddress")
                        tmpAddress.FieldMapNum = FVI(rs, "fieldMapNum")
                        tmpAddress.FirstName = FVS(rs, "firstName")
                        tmpAddress.LastName = FVS(rs, "LastName")
                        tmpAddress.Name1 = FVS(rs, "Name1")
                        tmpAddress.Name2 = FVS(rs, "Name2")
                        tmpAddress.Name3 = FVS(rs, "Name3")
                        tmpAddress.Name2Merge = FVS(rs, "Name2Merge")
                        tmpAddress.Name3Merge = FVS(rs, "Name3Merge")
                        tmpAddress.Address1 = FVS(rs, "Address1")
                        tmpAddress.Address2 = FVS(rs, "Address2")
                        tmpAddress.Add2Merge = FVS(rs, "add2Merge")
                        tmpAddress.City = FVS(rs, "City")
                        tmpAddress.Province = FVS(rs, "Province")
                        tmpAddress.PostalCode = FVS(rs, "PostalCode")
                        tmpAddress.Country = FVS(rs, "Country")
                        tmpAddress.BagBun = FVS(rs, "BagBun")
                        tmpAddress.DMC = FVS(rs, "DMC")
                        tmpAddress.Zip4 = FVS(rs, "zip_4")
                        tmpAddress.ELOT = FVS(rs, "ELOT")
                        tmpAddress.WALK = FVS(rs, "WALK")
                        tmpAddress.DeliveryPoint = FVS(rs, "Delivery_Point")
                        tmpAddress.CarrierRoute = FVS(rs, "Carrier_Route")
                        tmpAddress.Urbanization = FVS(rs, "Urbanization")
                        tmpAddress.OnefieldCityProvPC = FVS(rs, "OneFieldCityProvPC")
                        tmpAddress.OneFieldCityProv = FVS(rs, "OneFieldCityProv")
                        tmpAddress.OneFieldPCList = FVS(rs, "OneFieldPCList")
                        tmpAddress.Language = FVS(rs, "Language")
                        tmpAddress.English = FVS(rs, "English")
                        tmpAddress.French = FVS(rs, "French")
                        tmpAddress.FirmCount = FVS(rs, "FirmCount")
                        tmpAddress.OrigFirmName = FVS(rs, "OrigFirm_Name")
                        tmpAddress.FirmName = FVS(rs, "Firm_Name")
                        tmpAddress.Weight = FVS(rs, "WEIGHT")
                        tmpAddress.Thickness = FVS(rs, "THICKNESS")
                        tmpAddress.WhichCountry = FVS(rs, "WhichCountry")
                        tmpAddress.WlloginID = 0
                        tmpAddress.Modified = Date.Now
                    End With

                    ' The typed constructor marks the template loaded without an ID check, which
                    ' is what lets UpdateTemplate send it.
                    Dim v5addrTemp As New Template(tmpAddress)
                    Dim strError As String = v5addrTemp.UpdateTemplate(False)
                    If Not String.IsNullOrWhiteSpace(strError) Then
                        GenericException(Nothing, Lt("Failed to save V4 template to V5.") & ControlChars.NewLine & strError)
                    End If
                Loop
            End Using
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Applies the loaded generic template's field values to the form's controls. Nothing happens
    ''' unless a template is loaded and it has a name.
    ''' </summary>
    Public Sub SetGenericTemplateToForm(ByRef targetForm As Form)

        If Not Me.TemplateLoaded OrElse String.IsNullOrWhiteSpace(Me.jsonGenericTemplate.TemplateName) Then Exit Sub
        Me.RecurseLoadControls(targetForm.Controls)

    End Sub

    ''' <summary>
    ''' Walks the control tree recursively. Containers are entered; a TabControl's pages are entered
    ''' too, because TabPage derives from Panel. Each other supported control looks up its own Name
    ''' in Fields and takes the stored value; controls with no entry are left unchanged.
    ''' </summary>
    Private Sub RecurseLoadControls(ByRef controlList As Control.ControlCollection)

        Dim strValue As String = ""
        For Each tmpObject As Control In controlList
            ' Controls whose name contains "GenericTemplate", or whose Tag contains the exclude
            ' marker, are skipped together with all their children.
            If InStr(tmpObject.Name, "GenericTemplate") > 0 OrElse
                (tmpObject.Tag IsNot Nothing AndAlso InStr(1, tmpObject.Tag.ToString, GENERIC_EXCLUDE, CompareMethod.Text) > 0) Then
                Continue For
            End If

            If TypeOf tmpObject Is TabControl Or
               TypeOf tmpObject Is Panel Or
               TypeOf tmpObject Is GroupBox Then
                RecurseLoadControls(tmpObject.Controls)

            ElseIf TypeOf tmpObject Is RadioButton Then
                If Me.jsonGenericTemplate.Fields.TryGetValue(tmpObject.Name, strValue) Then
                    ' RadioButton and CheckBox values are stored as text and converted with
                    ' YesToBoolean.
                    DirectCast(tmpObject, RadioButton).Checked = YesToBoolean(strValue)
                End If

            ElseIf TypeOf tmpObject Is CheckBox Then
                If Me.jsonGenericTemplate.Fields.TryGetValue(tmpObject.Name, strValue) Then
                    DirectCast(tmpObject, CheckBox).Checked = YesToBoolean(strValue)
                End If

            ElseIf TypeOf tmpObject Is TextBox Then
                If Me.jsonGenericTemplate.Fields.TryGetValue(tmpObject.Name, strValue) Then
                    tmpObject.Text = strValue
                End If

            ElseIf TypeOf tmpObject Is ComboBox Then
                If Me.jsonGenericTemplate.Fields.TryGetValue(tmpObject.Name, strValue) Then
                    ' Text is set first, then SelectedItem is set to the same value, so list-bound
                    ' combo boxes also select the matching item.
                    tmpObject.Text = strValue
                    DirectCast(tmpObject, ComboBox).SelectedItem = strValue
                End If

            ElseIf TypeOf tmpObject Is ListBox Then
                If Me.jsonGenericTemplate.Fields.TryGetValue(tmpObject.Name, strValue) Then
                    DirectCast(tmpObject, ListBox).Items.Clear()
                    ' A ListBox's items are stored as one pipe-separated string; "a|b|c" restores
                    ' three items, and an empty value restores a single empty item.
                    DirectCast(tmpObject, ListBox).Items.AddRange(strValue.Split("|"c))
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Saves a form's current settings as a generic template. The user is asked for a name, or
    ''' asked to confirm overwriting; any existing server copy is deleted; the form's values are
    ''' captured and uploaded with a sync afterwards. A cancelled prompt returns an empty string.
    ''' The returned name does not show whether the upload succeeded.
    ''' </summary>
    Public Shared Function SaveGenericTemplate(templateName As String, ByRef targetForm As Form, templateType As Template.TemplateType) As String

        Dim tmpTemplate As New Template

        ' templateName is passed ByRef, so after this call it holds the name the user entered or
        ' confirmed.
        If Not SetGenericTemplateName(templateName, targetForm.Name) Then
            Return String.Empty
        End If

        ' Finding the name already in the cache means the user agreed to overwrite it.
        ' SetGenericTemplateName cleared TemplateLoaded only on its own instance, not on this one.
        tmpTemplate.SetTemplateByTemplateName(templateName, targetForm.Name, Template.TemplateType.Generic)

        ' The existing copy is deleted first. If the delete fails on the server, TemplateLoaded
        ' stays True and the upload below still goes ahead.
        If tmpTemplate.TemplateLoaded Then
            '' Delete from Server
            tmpTemplate.DeleteTemplateOnServer()
        End If

        ' Fills Fields from the form's controls; the flags are then set by hand so that
        ' UpdateTemplate treats the object as a loaded generic template.
        tmpTemplate.jsonGenericTemplate.LoadFromForm(targetForm, templateName)
        tmpTemplate.TemplateLoaded = True
        tmpTemplate.LoadedTemplateType = Template.TemplateType.Generic
        tmpTemplate.UpdateTemplate(True)

        Return templateName

    End Function

    ''' <summary>
    ''' Loops until templateName is neither blank, nor the new-template label, nor an internal
    ''' template name. Each pass may prompt for a name and asks before overwriting a cached template
    ''' for this form. It returns False if the prompt is cancelled; otherwise it writes the accepted
    ''' name back through the ByRef parameter and returns True.
    ''' </summary>
    Public Shared Function SetGenericTemplateName(ByRef templateName As String, formName As String) As Boolean

        Dim tmpTemplate As New Template
        Dim templateNameTemp As String = templateName

        Do

            '' Invalid Name / New Template - GetGenericTemplateName
            If String.IsNullOrWhiteSpace(templateNameTemp) OrElse
               STR_NEW_TEMPLATE = templateNameTemp OrElse
               InternalTemplates.Contains(templateNameTemp) Then


                ' An internal name is offered back with a localized "Customized" prefix, so an
                ' internal template named X is suggested as "Customized X".
                If InternalTemplates.Contains(templateNameTemp) Then
                    templateNameTemp = Lt("Customized") & " " & templateNameTemp.Trim
                End If


                Using frm As New FormInputBox
                    ' A return of 2 from the input box ends the method with False and leaves the
                    ' caller's templateName unchanged.
                    If 2 = frm.InputBox(templateNameTemp, Lt("Enter a Name for your template"), Lt("Template Name"), templateNameTemp) Then
                        Return False
                    End If
                End Using

            End If

            '' Check if the template exists / and confirm
            If Not String.IsNullOrWhiteSpace(templateNameTemp) AndAlso
               STR_NEW_TEMPLATE <> templateNameTemp AndAlso
               Not InternalTemplates.Contains(templateNameTemp) Then

                ' The template is looked up in the local cache only, for this form only.
                tmpTemplate.SetTemplateByTemplateName(templateNameTemp, formName, Template.TemplateType.Generic)
                If tmpTemplate.TemplateLoaded Then
                    ' 7 is DialogResult.No: the user refused to overwrite.
                    If 7 = System.Windows.Forms.MessageBox.Show(Lt("Template already exists, overwrite?"),
                                                             Lt("Overwrite?"), MessageBoxButtons.YesNo) Then
                        ' Clearing the name makes the loop prompt again on the next pass.
                        templateNameTemp = ""
                    Else
                        ' The user agreed to overwrite, so the name is accepted and the loop ends.
                        tmpTemplate.TemplateLoaded = False
                    End If
                End If

            End If


        Loop While String.IsNullOrWhiteSpace(templateNameTemp) OrElse
               STR_NEW_TEMPLATE = templateNameTemp OrElse
               InternalTemplates.Contains(templateNameTemp)


        ' Only reached with a valid name; the caller's variable is updated here.
        templateName = templateNameTemp
        Return True

    End Function

    ''' <summary>
    ''' Same merge rule as the address cache, but templates are matched by both TemplateName and
    ''' FormName, and the server's shells are converted to full templates first. A template with the
    ''' same name on two forms is therefore two separate entries.
    ''' </summary>
    Private Function UpdateGenericTemplateCache(result_post As String, SyncLocalToServer As Boolean) As String
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim tmpList As List(Of JSONGenericTemplateShell)
        Dim tmpGenericList As List(Of JSONGenericTemplate)
        Dim cacheID As String

        Try
            tmpList = New List(Of JSONGenericTemplateShell)
            If Not String.IsNullOrWhiteSpace(result_post) Then
                ' The server returns shell objects, not full templates; each is converted below.
                tmpList.AddRange(serializer.Deserialize(Of JSONGenericTemplateShell())(result_post))
            End If
            tmpGenericList = New List(Of JSONGenericTemplate)

            For Each shell As JSONGenericTemplateShell In tmpList
                tmpGenericList.Add(New JSONGenericTemplate(shell))
            Next

            Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                If db.DoesTableExist("GenericTemplate") = False Then
                    Return Lt("Generic template data synchronize failed.") & Environment.NewLine & Lt("Table does not exist.")
                End If

                cacheID = "SELECT " & FIELDS_GENERICTEMPLATE &
                    ", 0 as wlloginID, '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "' as modified " &
                    " FROM [GenericTemplate] ORDER BY [Formname], [Templatename]"
                Using cmd As New OleDb.OleDbCommand(cacheID, db.connection)
                    Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                        Do While rs.Read
                            ' Each cached row read here becomes its own JSONGenericTemplate.
                            Dim genericTemplate As New JSONGenericTemplate(rs)
                            Dim bFound As Boolean = False
                            For Each tmpObj As JSONGenericTemplate In tmpGenericList
                                If tmpObj.TemplateName = genericTemplate.TemplateName AndAlso tmpObj.FormName = genericTemplate.FormName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            ' Templates that exist only locally are uploaded without a sync and
                            ' kept in the list, whatever the upload returns.
                            If bFound = False And SyncLocalToServer Then
                                AddTemplateToServer(genericTemplate, Template.TemplateType.Generic, False)
                                tmpGenericList.Add(genericTemplate)
                            End If
                        Loop
                    End Using
                End Using

                ' The table is rebuilt from the merged list. A failure partway through returns the
                ' message with only some templates rewritten.
                db.Execute("DELETE FROM [GenericTemplate]")
                For Each tmpObj As JSONGenericTemplate In tmpGenericList
                    Me.AddGenericTemplateToCache(db, tmpObj)
                Next
            End Using

            Return String.Empty
        Catch ex As Exception
            Return Lt("Generic template synchronize failed.") & Environment.NewLine & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Writes one GenericTemplate row per entry in Fields, all inside one transaction. If any
    ''' insert throws, the transaction is disposed without a commit, so none of this template's rows
    ''' remain. A template with no fields writes no rows and will not be in the cache afterwards.
    ''' </summary>
    Private Sub AddGenericTemplateToCache(ByRef db As DBOLE, ByRef tmpGen As JSONGenericTemplate)
        Using trans As OleDb.OleDbTransaction = db.connection.BeginTransaction
            Using cmd As New OleDb.OleDbCommand("INSERT INTO GenericTemplate ([TemplateID],[Templatename]," &
                    "[CustomerOwnerID],[Formname]," &
                    "[Fieldname],[theValue],[type]) " &
                    "VALUES (@TemplateID, @TemplateName, @CustomerOwnerID, " &
                    "@Formname, " &
                    "@Fieldname, @theValue,@type)",
                    db.connection, trans)

                ' The command is reused for each field; its parameters are cleared and added again
                ' in the same positional order every time.
                For Each tmpKeyValuePair As KeyValuePair(Of String, String) In tmpGen.Fields
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@TemplateID", tmpGen.TemplateID)
                    cmd.Parameters.AddWithValue("@TemplateName", NullToDBNull(tmpGen.TemplateName))
                    cmd.Parameters.AddWithValue("@CustomerOwnerID", tmpGen.CustomerOwnerID)
                    cmd.Parameters.AddWithValue("@Formname", NullToDBNull(tmpGen.FormName))
                    cmd.Parameters.AddWithValue("@Fieldname", NullToDBNull(tmpKeyValuePair.Key))
                    cmd.Parameters.AddWithValue("@theValue", NullToDBNull(tmpKeyValuePair.Value))
                    ' The type column marks internal templates, which is the value
                    ' LoadInternalTemplateNames filters on.
                    If JSONGenericTemplate.IsInternalTemplate(tmpGen.TemplateName, tmpGen.FormName) Then
                        cmd.Parameters.AddWithValue("@type", TEMPLATE_TYPE_INTERNAL)
                    Else
                        cmd.Parameters.AddWithValue("@type", TEMPLATE_TYPE_NORMAL)
                    End If
                    cmd.ExecuteNonQuery()

                Next
                ' The commit happens only after every field row has been inserted.
                trans.Commit()
            End Using
        End Using
    End Sub

#Region "Generic Template V4 Import Code"
    ''' <summary>
    ''' Reads every field row of one template from an old database, gathers them into one
    ''' JSONGenericTemplate and uploads it without a sync afterwards. When no rows match, a warning
    ''' is shown and nothing is uploaded.
    ''' </summary>
    Public Shared Sub CopyGenericTemplate(ByRef dbOld As DBOLE, templateName As String, formName As String)
        Dim v4genSQL As String

        ' Both sortation form names are read together, and the query reports them all under
        ' JWiz_frmSortation, so their fields merge into a single template.
        If formName.Equals("JWiz_frmSortElectronicFiles") OrElse formName.Equals("JWiz_frmSortation") Then

            v4genSQL = "SELECT [Templatename], 'JWiz_frmSortation' as  [Formname], [Fieldname], [theValue], " &
                    "[type] FROM GenericTemplate " &
                    "WHERE [Templatename]='" & Replace(templateName, "'", "''") & "' and ( [Formname]='JWiz_frmSortElectronicFiles' or [Formname]='JWiz_frmSortation') "

        Else
            v4genSQL = "SELECT [Templatename], [Formname], [Fieldname], [theValue], [type] " &
                    "FROM GenericTemplate " &
                    "WHERE [Templatename]='" & Replace(templateName, "'", "''") & "' and [Formname]='" & Replace(formName, "'", "''") & "'"
        End If


        Using dt As DataTable = dbOld.GetDataTable(v4genSQL)
            If dt.Rows.Count = 0 Then
                IAddressMessage(Nothing, MessageType.Warning, Lt("Unable to load the information for the template:") & templateName, Lt("Generic Template Import"), False)
                Return
            End If

            With dt
                Dim tmpGeneric As New JSONGenericTemplate With {
                    .TemplateName = templateName,
                    .CustomerOwnerID = 0
                }

                ' The form name comes from the first row only; every row is assumed to belong to
                ' the same form.
                tmpGeneric.FormName = dt.Rows(0).Item("Formname").ToString()

                For Each tmpRow As DataRow In dt.Rows
                    tmpGeneric.AddToFields(tmpRow("Fieldname").ToString, tmpRow("theValue").ToString)
                Next

                ' Some old form names are replaced by their current equivalents before upload.
                If tmpGeneric.FormName = Le("JWiz_frmSortElectronicFiles") Then
                    tmpGeneric.FormName = Le("JWiz_frmSortation")
                ElseIf tmpGeneric.FormName.Equals(Le("JWiz_frmSortation2011")) Then
                    tmpGeneric.FormName = Le("FormSortation2011")
                ElseIf tmpGeneric.FormName.Equals(Le("frmExportExtraFields")) Then
                    tmpGeneric.FormName = Le("FormExportExtraFields2")
                ElseIf tmpGeneric.FormName.Equals(Le("Jwiz_frmExtendedExport")) Then
                    tmpGeneric.FormName = Le("FormExtendedExport")
                End If

                ' The typed constructor marks the template loaded, so UpdateTemplate sends it even
                ' though it has no ID.
                Dim v5template As New Template(tmpGeneric)
                Dim strError As String = v5template.UpdateTemplate(False)
                If Not String.IsNullOrWhiteSpace(strError) Then
                    GenericException(Nothing, Lt("Failed to save V4 template to V5.") & ControlChars.NewLine & strError)
                End If
            End With
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Unlike the two database caches, nothing is deleted up front: each server template overwrites
    ''' its own file. Local .tpl files missing from the server stay on disk even when
    ''' SyncLocalToServer is False. Files are matched to server templates by file name without the
    ''' extension.
    ''' </summary>
    Private Function UpdateFixedLengthTemplateCache(result_post As String, SyncLocalToServer As Boolean) As String
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim tmpList As List(Of JSONFixedLengthTemplate)
        Dim cacheFiles As List(Of String)
        Dim bFound As Boolean

        Try
            tmpList = New List(Of JSONFixedLengthTemplate)
            If Not String.IsNullOrWhiteSpace(result_post) Then
                tmpList.AddRange(serializer.Deserialize(Of JSONFixedLengthTemplate())(result_post))
            End If
            cacheFiles = New List(Of String)
            If System.IO.Directory.Exists(GetTemplatePath()) Then
                cacheFiles.AddRange(System.IO.Directory.GetFiles(GetTemplatePath(), "*.tpl"))
            End If


            For Each strFile As String In cacheFiles
                bFound = False
                For Each tmpFL As JSONFixedLengthTemplate In tmpList
                    ' For example, Orders.tpl matches a server template named Orders; the
                    ' comparison is case-sensitive.
                    If tmpFL.TemplateName = System.IO.Path.GetFileNameWithoutExtension(strFile) Then
                        bFound = True
                        Exit For
                    End If
                Next
                If bFound = False And SyncLocalToServer Then
                    Dim json1 As New JSONFixedLengthTemplate(strFile)
                    ' Local files that do not build a valid template are neither uploaded nor
                    ' rewritten.
                    If json1.IsValid Then
                        AddTemplateToServer(json1, Template.TemplateType.FixedLength, False)
                        tmpList.Add(json1)
                    End If
                End If

            Next

            ' Every server template, plus any uploaded local ones, is written back as a file; a
            ' valid local file is therefore rewritten in the cache format.
            For Each tmpFixedLengthTemplate As JSONFixedLengthTemplate In tmpList
                Me.AddFixedLengthTemplateToCache(tmpFixedLengthTemplate)
            Next

            Return String.Empty
        Catch ex As Exception
            Return Lt("Fixed length template synchronize failed.") & Environment.NewLine & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Rewrites one template's cache file from its Value lines. Errors are reported, not rethrown,
    ''' so a failure can leave the file missing or only partly written.
    ''' </summary>
    Private Sub AddFixedLengthTemplateToCache(ByRef tmpFL As JSONFixedLengthTemplate)
        Try

            If System.IO.File.Exists(tmpFL.GetCacheFile) Then
                System.IO.File.Delete(tmpFL.GetCacheFile)
            End If
            Using sw As New System.IO.StreamWriter(tmpFL.GetCacheFile)
                Dim lines() As String = tmpFL.Value
                ' With no lines the file is created empty.
                If lines.Length > 0 Then
                    Dim parts() As String = New String() {}
                    For Each line As String In lines
                        ' Each line that splits into exactly four comma-separated parts is written
                        ' as its first two parts joined by Le(","); for example "A,1,B,C" writes
                        ' the first two parts, while "A,1,B" has three parts and is skipped.
                        parts = Split(line, ",")
                        If parts.Length = 4 Then
                            sw.WriteLine(parts(0) & Le(",") & parts(1))
                        End If
                    Next

                    ' parts still holds the split of the last line, so the trailer depends only on
                    ' that line. It is written only if that line had four parts, and it is the sum
                    ' of the GetAnyInteger values of its second and fourth parts.
                    If parts.Length = 4 Then
                        sw.WriteLine((GetAnyInteger(parts(1)) + GetAnyInteger(parts(3))).ToString)
                    End If
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2366"))
        End Try
    End Sub

End Class
