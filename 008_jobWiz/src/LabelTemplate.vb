' Holds the label output settings for bundle, container and pallet labels, including the save,
' print, stack and legal-size flags and the printer, tray and output path. These settings are
' stored as fieldName/theValue rows in the GenericTemplate table under the form name
' FormLabelOptions. LoadTemplate resets every property and then applies each row through
' LoadValue. Save writes the same keys back through a JSONGenericTemplate passed to Template.
' GetTemplates loads one instance per distinct saved name. A tray stored as a name takes
' precedence over its number: Save prefers the name, and LoadTemplate resolves it to a raw
' paper-source kind for the loaded printer.
Imports System.Data.OleDb
Imports System.Drawing.Printing

''' <summary>
''' Exposes the class to COM under this ProgId, so late-bound callers can create it by that name.
''' </summary>
<System.Runtime.InteropServices.ProgId("LabelTemplate_NET.LabelTemplate")>
Public Class LabelTemplate
    Public Property Name As String
    Public Property LabelPath As String
    Public Property LabelPrinter As String
    Public Property LabelTray As Integer
    Public Property LabelTrayName As String
    Public Property ContainerSave As Boolean
    Public Property ContainerPrint As Boolean
    Public Property ContainerStack As Boolean
    Public Property ContainerLegal As Boolean
    Public Property BundleSave As Boolean
    Public Property BundlePrint As Boolean
    Public Property BundleStack As Boolean
    Public Property PalletPrint As Boolean
    Public Property PalletSave As Boolean
    Public Property PalletLegal As Boolean
    Public Property DefaultPrinter As Boolean
    Public Property DefaultTray As Boolean
    Public Property DefaultPath As Boolean
    ''' <summary>
    ''' Has no setter and is changed only through its backing field. It becomes True after a
    ''' successful LoadTemplate, is copied by CopyFrom, and is otherwise False.
    ''' </summary>
    Public ReadOnly Property IsSavedTemplate As Boolean
    ''' <summary>
    ''' Resets all settings to their defaults. It runs both from the constructor and at the start of
    ''' LoadTemplate, so any key missing from the database keeps its default instead of a value left
    ''' over from an earlier load. The printer defaults to the name a new PrinterSettings reports,
    ''' which is the system default printer, and the tray defaults to 1.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Name = String.Empty
        LabelPath = GetDefaultOutputPath()
        LabelPrinter = New PrinterSettings().PrinterName
        LabelTray = 1
        LabelTrayName = String.Empty
        ContainerSave = False
        ContainerPrint = False
        ContainerStack = False
        ContainerLegal = False
        BundleSave = False
        BundlePrint = False
        BundleStack = False
        PalletSave = False
        PalletPrint = False
        PalletLegal = False
        DefaultPrinter = False
        DefaultTray = False
        DefaultPath = False
        _IsSavedTemplate = False
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Passes the user output path through AddDirSep, the same step applied to paths that are
    ''' loaded or copied.
    ''' </summary>
    Public Function GetDefaultOutputPath() As String
        GetDefaultOutputPath = AddDirSep(GetUserOutputPath())
    End Function

    Public Function LoadTemplate(templateName As String, ByRef db As DBOLE) As Boolean
        Class_Initialize_Renamed()
        ' The query uses the internal English form of the name, and after a successful load Name
        ' is set to that form rather than to the caller's text.
        templateName = JSONGenericTemplate.InternalEnglishTemplateName(templateName, "FormLabelOptions")
        Dim found As Boolean
        Dim fieldName As String
        Dim value As String
        Dim SQL As String = "SELECT fieldName, theValue FROM GenericTemplate " &
            "WHERE formName='FormLabelOptions' AND templateName=@templateName"
        ' Runs on the caller's already open connection, and that connection is not closed here.
        Using sqlCmd = New OleDbCommand(SQL, db.connection)
            sqlCmd.Parameters.AddWithValue("@templateName", templateName)
            Using rs As OleDbDataReader = sqlCmd.ExecuteReader()
                While rs.Read()
                    fieldName = FVS(rs, 0)
                    value = FVS(rs, 1)
                    ' Field names that LoadValue does not recognise are ignored. If a key appears
                    ' twice, the last row read wins.
                    LoadValue(fieldName, value)
                    found = True
                End While
            End Using
        End Using
        ' When no row matched, the instance keeps the defaults set at the start of the load, with
        ' an empty Name and IsSavedTemplate still False.
        If Not found Then
            Return False
        End If
        ' The tray name is resolved only after every row has been read, so the result does not
        ' depend on whether chkLabelPrinter arrives before or after chkLabelTray.
        If Len(_LabelTrayName) > 0 Then
            _LabelTray = GetPaperBinRawKindByName(SetPrinterByName(_LabelPrinter), _LabelTrayName)
        End If
        Name = templateName
        _IsSavedTemplate = True
        Return True
    End Function
    Private Sub LoadValue(fieldname As String, val_Renamed As String)
        Select Case fieldname
            Case "chkBundleSave"
                BundleSave = YesToBoolean(val_Renamed)
            Case "chkBundlePrint"
                BundlePrint = YesToBoolean(val_Renamed)
            Case "chkBundleStackable"
                BundleStack = YesToBoolean(val_Renamed)
            Case "chkContainerSave"
                ContainerSave = YesToBoolean(val_Renamed)
            Case "chkContainerPrint"
                ContainerPrint = YesToBoolean(val_Renamed)
            Case "chkContainerStackable"
                ContainerStack = YesToBoolean(val_Renamed)
            Case "chkContainerLegalSize"
                ContainerLegal = YesToBoolean(val_Renamed)
            Case "chkPalletSave"
                PalletSave = YesToBoolean(val_Renamed)
            Case "chkPalletPrint"
                PalletPrint = YesToBoolean(val_Renamed)
            Case "chkPalletLegalSize"
                PalletLegal = YesToBoolean(val_Renamed)
            Case "chkLabelPrinter"
                LabelPrinter = val_Renamed
            Case "chkLabelTray"
                ' A numeric value is treated as a tray number and anything else as a tray name.
                ' For example, "3" sets LabelTray to 3 and leaves LabelTrayName empty, while a
                ' non-numeric name is stored as LabelTrayName and converted to a number later in
                ' LoadTemplate.
                If IsNumeric(val_Renamed) Then
                    LabelTray = CShort(val_Renamed)
                Else
                    LabelTrayName = val_Renamed
                End If
            Case "chkLabelPath"
                LabelPath = AddDirSep(val_Renamed)
            Case "chkPathDefault"
                DefaultPath = YesToBoolean(val_Renamed)
            Case "chkPrinterDefault"
                DefaultPrinter = YesToBoolean(val_Renamed)
            Case "chkTrayDefault"
                DefaultTray = YesToBoolean(val_Renamed)
        End Select
    End Sub

    ''' <summary>
    ''' Compares every flag and the tray number, and compares path and printer without regard to
    ''' case. Name, LabelTrayName and IsSavedTemplate are not compared, so two templates with
    ''' different names but the same settings are equal.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If (obj Is Nothing) OrElse (Not Me.GetType() Is obj.GetType()) Then
            Return False
        End If
        Dim p As LabelTemplate = DirectCast(obj, LabelTemplate)
        Return (p.BundlePrint = Me.BundlePrint) AndAlso (p.BundleSave = Me.BundleSave) _
        AndAlso (p.BundleStack = Me.BundleStack) AndAlso (p.ContainerPrint = Me.ContainerPrint) _
        AndAlso (p.ContainerSave = Me.ContainerSave) AndAlso (p.ContainerStack = Me.ContainerStack) _
        AndAlso (p.PalletPrint = Me.PalletPrint) AndAlso (p.PalletSave = Me.PalletSave) _
        AndAlso (p.LabelPath.ToUpper() = Me.LabelPath.ToUpper()) _
        AndAlso (p.LabelPrinter.ToUpper() = Me.LabelPrinter.ToUpper()) AndAlso (p.LabelTray = Me.LabelTray) _
        AndAlso (p.DefaultPath = Me.DefaultPath) AndAlso (p.DefaultPrinter = Me.DefaultPrinter) _
        AndAlso (p.DefaultTray = Me.DefaultTray) AndAlso (p.ContainerLegal = Me.ContainerLegal) _
        AndAlso (p.PalletLegal = Me.PalletLegal)
    End Function

    Public Sub Save()
        Dim template As Template, fields As Dictionary(Of String, String)
        Dim genericTemplate As New JSONGenericTemplate
        ' Sets CustomerOwnerID to 0, and the form name matches the value that LoadTemplate and
        ' GetTemplates query.
        genericTemplate.CustomerOwnerID = 0
        genericTemplate.FormName = "FormLabelOptions"
        genericTemplate.TemplateName = Me.Name
        fields = genericTemplate.Fields
        fields.Add("chkBundleSave", BooleanToYesNo(_BundleSave))
        fields.Add("chkBundlePrint", BooleanToYesNo(_BundlePrint))
        fields.Add("chkBundleStackable", BooleanToYesNo(_BundleStack))
        fields.Add("chkContainerSave", BooleanToYesNo(_ContainerSave))
        fields.Add("chkContainerPrint", BooleanToYesNo(_ContainerPrint))
        fields.Add("chkContainerStackable", BooleanToYesNo(_ContainerStack))
        fields.Add("chkContainerLegalSize", BooleanToYesNo(_ContainerLegal))
        fields.Add("chkPalletPrint", BooleanToYesNo(_PalletPrint))
        fields.Add("chkPalletSave", BooleanToYesNo(_PalletSave))
        fields.Add("chkPalletLegalSize", BooleanToYesNo(_PalletLegal))
        fields.Add("chkLabelPrinter", _LabelPrinter)
        ' Writes the tray name when one is set and the number otherwise. This matches the
        ' IsNumeric split in LoadValue, so a name survives a save-and-load round trip.
        fields.Add("chkLabelTray", If(Not String.IsNullOrWhiteSpace(_LabelTrayName), _LabelTrayName, CStr(_LabelTray)))
        fields.Add("chkLabelPath", _LabelPath)
        fields.Add("chkPrinterDefault", BooleanToYesNo(_DefaultPrinter))
        fields.Add("chkTrayDefault", BooleanToYesNo(_DefaultTray))
        fields.Add("chkPathDefault", BooleanToYesNo(_DefaultPath))
        ' Clears only this local reference; the entries were already added to the dictionary
        ' returned by genericTemplate.Fields.
        fields = Nothing
        template = New Template(genericTemplate)
        ' Saving does not change IsSavedTemplate on this instance.
        template.UpdateTemplate(True)
    End Sub

    ''' <summary>
    ''' Gets a list of all saved label templates.
    ''' </summary>
    ''' <returns>Found templates. Returns Nothing if an error occurs.</returns>
    Public Function GetTemplates() As List(Of LabelTemplate)
        Dim tpl As LabelTemplate, templates As New List(Of LabelTemplate), found As Boolean
        Try
            ' Opens the settings database in read mode, and each template below is loaded through
            ' this same connection.
            Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using cmd As New OleDbCommand("SELECT DISTINCT templateName FROM GenericTemplate WHERE formName=@formName", db.connection)
                    cmd.Parameters.AddWithValue("@formName", "FormLabelOptions")
                    Using reader As OleDbDataReader = cmd.ExecuteReader
                        Dim counter As Integer = 0
                        While reader.Read()
                            tpl = New LabelTemplate()
                            ' A name that returns no rows is skipped, so the list holds only
                            ' templates that were actually found.
                            found = tpl.LoadTemplate(FVS(reader, "templateName"), db)
                            If found Then
                                templates.Add(tpl)
                            End If
                            counter += 1
                        End While
                    End Using
                End Using
            End Using
            GetTemplates = templates
        Catch ex As Exception
            GetTemplates = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds up to two lines: a printing line if any print flag is set and a saving line if any
    ''' save flag is set. Each line is passed through TruncatePathIntoTooltip with the given label
    ''' and tooltip. If neither line applies, the result is the localised "Not printing or saving
    ''' labels" text.
    ''' </summary>
    Public Function GetSummary(ByRef lbl As Label, ByRef targetToolTip As ToolTip) As String
        Dim res As String = String.Empty, text As String
        If _BundlePrint OrElse _ContainerPrint OrElse _PalletPrint Then
            ' The tray text comes from LabelTray, looked up as a raw paper-source kind on the
            ' named printer, and not from LabelTrayName.
            text = Lt("Printing to") & ": " & _LabelPrinter & " - " & Lt("Tray") & ": " & GetPaperBinNameByRawKind(SetPrinterByName(_LabelPrinter), FindNETPrinterPaperSourceRawKind(_LabelTray))
            res = TruncatePathIntoTooltip(text, lbl, targetToolTip)
        End If
        If _BundleSave OrElse _ContainerSave OrElse _PalletSave Then
            ' A line break is added only when a printing line already exists, so a save-only
            ' summary has no leading blank line.
            If Not String.IsNullOrWhiteSpace(res) Then
                res &= Environment.NewLine
            End If
            text = Lt("Saving to") & ": " & _LabelPath
            res &= TruncatePathIntoTooltip(text, lbl, targetToolTip)
        End If
        If String.IsNullOrWhiteSpace(res) Then
            text = "Not printing or saving labels"
            res = Lt(text)
        End If
        GetSummary = res
    End Function

    ''' <summary>
    ''' Writes the backing fields directly, so the read-only IsSavedTemplate can be copied too.
    ''' LabelTrayName is copied too.
    ''' </summary>
    Public Sub CopyFrom(ByRef tpl As LabelTemplate)
        With Me
            ._BundlePrint = tpl.BundlePrint
            ._BundleSave = tpl.BundleSave
            ._BundleStack = tpl.BundleStack
            ._ContainerPrint = tpl.ContainerPrint
            ._ContainerSave = tpl.ContainerSave
            ._ContainerStack = tpl.ContainerStack
            ._ContainerLegal = tpl.ContainerLegal
            ._PalletPrint = tpl.PalletPrint
            ._PalletSave = tpl.PalletSave
            ._PalletLegal = tpl.PalletLegal
            ._DefaultPath = tpl.DefaultPath
            ._DefaultTray = tpl.DefaultTray
            ._DefaultPrinter = tpl.DefaultPrinter
            ' The copied path is passed through AddDirSep, just as loaded paths are.
            ._LabelPath = AddDirSep(tpl.LabelPath)
            ._LabelPrinter = tpl.LabelPrinter
            ._LabelTray = tpl.LabelTray
            ._LabelTrayName = tpl.LabelTrayName
            ._Name = tpl.Name
            ._IsSavedTemplate = tpl.IsSavedTemplate
        End With
    End Sub

End Class
