' Holds report output options: six report kinds, each with a save flag, a print flag and a copy
' count, plus a printer, a tray, an output folder and three default flags. It moves these options
' to and from GenericTemplate rows whose formName is "FormReportOptions". LoadTemplate resets the
' object through Initialize, reads one template's fieldName/theValue rows and maps each row
' through LoadValue. Save writes the same field keys into a JSONGenericTemplate and hands it to
' Template. GetTemplates loads every stored template over one shared connection, GetSummary
' describes the settings for display, and Equals and CopyFrom compare and copy the settings.
Imports jobWiz.JSONGenericTemplate
Imports jobWiz.DBOLE
Imports System.Runtime.InteropServices

''' <summary>
''' The ProgId attribute sets the name this class is registered under when it is exposed to COM.
''' </summary>
<ProgId("ReportTemplate_NET.ReportTemplate")>
Public Class ReportTemplate
    ''' <summary>
    ''' Backing field for ReportPath; the getter, the setter, LoadValue and CopyFrom all pass the
    ''' path through AddDirSep.
    ''' </summary>
    Private _reportPath As String

    ''' <summary>
    ''' Shared by the constructor and LoadTemplate, so any field missing from the stored rows keeps
    ''' these defaults rather than a value left over from an earlier load.
    ''' </summary>
    Private Sub Initialize()
        Name = Nothing
        ReportPath = GetDefaultOutputPath()
        ' A new PrinterSettings starts on the system default printer, so the default printer name
        ' is used here.
        ReportPrinter = (New Drawing.Printing.PrinterSettings).PrinterName ' Something that will be a valid printer name
        ReportTray = 1

        SomSave = False
        SomPrint = False
        SomCopies = 1
        BagbunSave = False
        BagbunPrint = False
        BagbunCopies = 1
        DelSave = False
        DelPrint = False
        DelCopies = 1
        ValSave = False
        ValPrint = False
        ValCopies = 1
        CorSave = False
        CorPrint = False
        CorCopies = 1
        UncSave = False
        UncPrint = False
        UncCopies = 1

        DefaultPrinter = False
        DefaultTray = False
        DefaultPath = False
        ' Written through the backing field because the property is read-only; an object counts as
        ' unsaved until LoadTemplate finds rows for it.
        _IsSavedTemplate = False
    End Sub

    Sub New()
        Initialize()
    End Sub

    'IMPORTANT NOTE: see property for base path below.
    Function GetDefaultOutputPath() As String
        Return AddDirSep(GetUserOutputPath())
    End Function

    Property Name As String

    Property ReportPath() As String
        Get
            Return AddDirSep(_reportPath)
        End Get
        Set(value As String)
            _reportPath = AddDirSep(value)
        End Set
    End Property

    Property ReportPrinter As String
    Property ReportTray As Integer
    Property SomSave As Boolean
    Property SomPrint As Boolean
    Property SomCopies As Int16
    Property BagbunSave As Boolean
    Property BagbunPrint As Boolean
    Property BagbunCopies As Int16
    Property DelSave As Boolean
    Property DelPrint As Boolean
    Property DelCopies As Int16
    Property ValSave As Boolean
    Property ValPrint As Boolean
    Property ValCopies As Int16
    Property CorSave As Boolean
    Property CorPrint As Boolean
    Property CorCopies As Int16
    Property UncSave As Boolean
    Property UncPrint As Boolean
    Property UncCopies As Int16

    Property DefaultPrinter As Boolean
    Property DefaultTray As Boolean
    Property DefaultPath As Boolean

    Private _IsSavedTemplate As Boolean
    Public ReadOnly Property IsSavedTemplate As Boolean
        Get
            Return _IsSavedTemplate
        End Get
    End Property

    ''' <summary>
    ''' Uses the caller's open connection and leaves it open. Returns True only if at least one row
    ''' matched. An exception returns False, which can leave the values from a partial load in
    ''' place.
    ''' </summary>
    Function LoadTemplate(templateName As String, ByRef db As DBOLE) As Boolean
        Initialize()

        Dim r As Boolean = False 'If the return value is true, it means a record was found and loaded

        ' The lookup uses the mapped name, and that mapped name becomes Name, so Name can differ
        ' from the argument that was passed.
        templateName = JSONGenericTemplate.InternalEnglishTemplateName(templateName, "FormReportOptions")

        Try
            ' OleDb binds parameters by position, not by name, so the two AddWithValue calls must
            ' stay in the same order as the placeholders.
            Using myCMD As New OleDb.OleDbCommand("SELECT fieldName, theValue FROM GenericTemplate WHERE formName=@formName AND templateName=@templateName", db.connection)
                myCMD.Parameters.AddWithValue("@formName", "FormReportOptions")
                myCMD.Parameters.AddWithValue("@templateName", templateName)
                Using recordSet As OleDb.OleDbDataReader = myCMD.ExecuteReader
                    'Read each field in template and load its value
                    While recordSet.Read()
                        ' Field names that LoadValue does not recognise are ignored; if a field
                        ' name appears twice, the later row wins.
                        LoadValue(FVS(recordSet, 0), FVS(recordSet, 1))
                        r = True
                    End While
                End Using

                ' When there are no rows, Name stays Nothing and IsSavedTemplate stays False,
                ' exactly as Initialize set them.
                If Not r Then Return False

                _Name = templateName
                _IsSavedTemplate = True
                Return True
            End Using
        Catch e As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads value from form field into object property
    ''' </summary>
    Private Sub LoadValue(fieldname As String, val As String)
        ' The numeric suffix picks the report kind: .0 Som, .1 Bagbun, .2 Del, .3 Val, .4 Cor, .5
        ' Unc. Save uses the same keys, so a change on one side needs the same change on the
        ' other. The copy values are converted implicitly from the string, so a non-numeric value
        ' throws and LoadTemplate returns False.
        Select Case fieldname
            Case "chkReportSave.1"
                _BagbunSave = YesToBoolean(val)
            Case "chkReportPrint.1"
                _BagbunPrint = YesToBoolean(val)
            Case "txtReportCopies.1"
                _BagbunCopies = val
            Case "chkReportSave.4"
                _CorSave = YesToBoolean(val)
            Case "chkReportPrint.4"
                _CorPrint = YesToBoolean(val)
            Case "txtReportCopies.4"
                _CorCopies = val
            Case "chkReportSave.3"
                _ValSave = YesToBoolean(val)
            Case "chkReportPrint.3"
                _ValPrint = YesToBoolean(val)
            Case "txtReportCopies.3"
                _ValCopies = val
            Case "chkReportSave.5"
                _UncSave = YesToBoolean(val)
            Case "chkReportPrint.5"
                _UncPrint = YesToBoolean(val)
            Case "txtReportCopies.5"
                _UncCopies = val
            Case "chkReportSave.2"
                _DelSave = YesToBoolean(val)
            Case "chkReportPrint.2"
                _DelPrint = YesToBoolean(val)
            Case "txtReportCopies.2"
                _DelCopies = val
            Case "chkReportSave.0"
                _SomSave = YesToBoolean(val)
            Case "chkReportPrint.0"
                _SomPrint = YesToBoolean(val)
            Case "txtReportCopies.0"
                _SomCopies = val

            Case "chkPathDefault"
                _DefaultPath = YesToBoolean(val)
            Case "chkPrinterDefault"
                _DefaultPrinter = YesToBoolean(val)
            Case "chkTrayDefault"
                _DefaultTray = YesToBoolean(val)
            Case "cmbReportPrinter"
                _ReportPrinter = val
            Case "cmbReportTray"
                ' The tray is set only when the value is numeric, so bad text keeps the default of
                ' 1. A numeric value outside the Short range, such as "40000", still throws in
                ' CShort.
                If IsNumeric(val) Then
                    _ReportTray = CShort(val)
                End If
            Case "txtReportsPath"
                ' Writes the backing field directly but applies AddDirSep itself, matching what
                ' the setter does.
                _reportPath = AddDirSep(val)
        End Select
    End Sub

    ''' <summary>
    ''' Needs an exact runtime type match, so an instance of a subclass never equals a
    ''' ReportTemplate. Name and IsSavedTemplate are not compared, so two templates with different
    ''' names but the same options are equal.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then
            Return False
        End If

        Dim tpl As ReportTemplate = DirectCast(obj, ReportTemplate)

        ' The path and the printer are compared without regard to case through UCase; every other
        ' field must match exactly.
        Return tpl.BagbunSave = _BagbunSave AndAlso
        tpl.BagbunPrint = _BagbunPrint AndAlso
        tpl.BagbunCopies = _BagbunCopies AndAlso
        tpl.SomSave = _SomSave AndAlso
        tpl.SomPrint = _SomPrint AndAlso
        tpl.SomCopies = _SomCopies AndAlso
        tpl.DelSave = _DelSave AndAlso
        tpl.DelPrint = _DelPrint AndAlso
        tpl.DelCopies = _DelCopies AndAlso
        tpl.CorSave = _CorSave AndAlso
        tpl.CorPrint = _CorPrint AndAlso
        tpl.CorCopies = _CorCopies AndAlso
        tpl.UncSave = _UncSave AndAlso
        tpl.UncPrint = _UncPrint AndAlso
        tpl.UncCopies = _UncCopies AndAlso
        tpl.ValSave = _ValSave AndAlso
        tpl.ValPrint = _ValPrint AndAlso
        tpl.ValCopies = _ValCopies AndAlso
        UCase(tpl.ReportPath) = UCase(_reportPath) AndAlso
        UCase(tpl.ReportPrinter) = UCase(_ReportPrinter) AndAlso
        tpl.ReportTray = _ReportTray AndAlso
        tpl.DefaultPath = _DefaultPath AndAlso
        tpl.DefaultPrinter = _DefaultPrinter AndAlso
        tpl.DefaultTray = _DefaultTray
    End Function

    ''' <summary>
    ''' Builds one entry for each field LoadValue reads. Dictionary.Add throws on a duplicate key,
    ''' so each key may appear only once. The copy counts and the tray are numbers stored as strings
    ''' through implicit conversion.
    ''' </summary>
    Sub Save()
        Dim t As New JSONGenericTemplate
        t.CustomerOwnerID = 0
        t.FormName = "FormReportOptions"
        ' Name is whatever was loaded or assigned; for an object that was never loaded it is still
        ' Nothing from Initialize.
        t.TemplateName = Name

        Dim f As Dictionary(Of String, String) = t.Fields
        f.Add("chkReportSave.0", BooleanToYesNo(SomSave))
        f.Add("chkReportPrint.0", BooleanToYesNo(SomPrint))
        f.Add("txtReportCopies.0", SomCopies)

        f.Add("chkReportSave.2", BooleanToYesNo(DelSave))
        f.Add("chkReportPrint.2", BooleanToYesNo(DelPrint))
        f.Add("txtReportCopies.2", DelCopies)

        f.Add("chkReportSave.1", BooleanToYesNo(BagbunSave))
        f.Add("chkReportPrint.1", BooleanToYesNo(BagbunPrint))
        f.Add("txtReportCopies.1", BagbunCopies)

        f.Add("chkReportSave.4", BooleanToYesNo(CorSave))
        f.Add("chkReportPrint.4", BooleanToYesNo(CorPrint))
        f.Add("txtReportCopies.4", CorCopies)

        f.Add("chkReportSave.5", BooleanToYesNo(UncSave))
        f.Add("chkReportPrint.5", BooleanToYesNo(UncPrint))
        f.Add("txtReportCopies.5", UncCopies)

        f.Add("chkReportSave.3", BooleanToYesNo(ValSave))
        f.Add("chkReportPrint.3", BooleanToYesNo(ValPrint))
        f.Add("txtReportCopies.3", ValCopies)

        f.Add("cmbReportPrinter", ReportPrinter)
        f.Add("cmbReportTray", ReportTray)
        f.Add("txtReportsPath", ReportPath)

        f.Add("chkPrinterDefault", BooleanToYesNo(DefaultPrinter))
        f.Add("chkTrayDefault", BooleanToYesNo(DefaultTray))
        f.Add("chkPathDefault", BooleanToYesNo(DefaultPath))

        Dim tpl As Template = New Template(t)
        tpl.UpdateTemplate(True)
    End Sub

    ''' <summary>
    ''' Opens the settings file for reading and uses that one connection both for the outer name
    ''' reader and for each nested LoadTemplate. Templates that fail to load are skipped. Any
    ''' exception returns Nothing rather than an empty list, so callers must handle both results.
    ''' </summary>
    Public Function GetTemplates() As List(Of ReportTemplate)
        Dim returnResult As New List(Of ReportTemplate)

        Try
            Using settingsDB As New DBOLE(GetSettingsFile, DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using myCMD As New OleDb.OleDbCommand("SELECT DISTINCT templateName FROM GenericTemplate WHERE formName=@formName", settingsDB.connection)
                    myCMD.Parameters.AddWithValue("@formName", "FormReportOptions")
                    Using recordSet As OleDb.OleDbDataReader = myCMD.ExecuteReader()
                        Dim counter As Integer = 0

                        While recordSet.Read()
                            'Load templates instantly
                            Dim thisTemplate As New ReportTemplate()
                            ' The names read here go through InternalEnglishTemplateName again
                            ' inside LoadTemplate.
                            If thisTemplate.LoadTemplate(FVS(recordSet, "templateName"), settingsDB) Then
                                returnResult.Add(thisTemplate)
                            End If

                            counter += 1
                        End While
                    End Using
                End Using
            End Using

            Return returnResult
        Catch e As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds up to two lines, each shortened by TruncatePathIntoTooltip with the given label and
    ''' tooltip. For example, with only DelPrint and SomSave set, the result is the printing line,
    ''' then a newline, then the saving line. With no flags set, it returns the translated "Not
    ''' printing or saving reports".
    ''' </summary>
    Function GetSummary(ByRef lbl As System.Windows.Forms.Label, ByRef targetToolTip As ToolTip) As String
        Dim r As String = String.Empty
        Dim s, t As String

        'Printing
        If BagbunPrint OrElse DelPrint OrElse SomPrint OrElse ValPrint OrElse UncPrint OrElse CorPrint Then
            ' The tray label comes from finding the printer by name and then finding the paper
            ' source whose raw kind matches ReportTray.
            s = Lt("Printing to") & ": " & ReportPrinter & " - " & Lt("Tray") & ": " & GetPaperBinNameByRawKind(SetPrinterByName(ReportPrinter), FindNETPrinterPaperSourceRawKind(ReportTray))
            r = TruncatePathIntoTooltip(s, lbl, targetToolTip)
        End If

        'Saving
        If BagbunSave OrElse DelSave OrElse SomSave OrElse ValSave OrElse UncSave OrElse CorSave Then
            t = r
            s = Lt("Saving to") & ": " & ReportPath
            ' The newline is inserted only when a printing line already exists, so a summary with
            ' only a saving line does not start with a blank line.
            r = t & If(String.IsNullOrWhiteSpace(r), String.Empty, Environment.NewLine) & TruncatePathIntoTooltip(s, lbl, targetToolTip)
        End If

        'Neither
        If String.IsNullOrWhiteSpace(r) Then r = Lt("Not printing or saving reports")

        Return r
    End Function

    ''' <summary>
    ''' Copies through the property setters, so ReportPath goes through AddDirSep again. Name and
    ''' the saved state are copied too, so the copy also passes for a loaded template.
    ''' </summary>
    Sub CopyFrom(ByRef tpl As ReportTemplate)
        Me.BagbunCopies = tpl.BagbunCopies
        Me.BagbunPrint = tpl.BagbunPrint
        Me.BagbunSave = tpl.BagbunSave
        Me.CorCopies = tpl.CorCopies
        Me.CorPrint = tpl.CorPrint
        Me.CorSave = tpl.CorSave
        Me.DelCopies = tpl.DelCopies
        Me.DelPrint = tpl.DelPrint
        Me.DelSave = tpl.DelSave
        Me.SomCopies = tpl.SomCopies
        Me.SomPrint = tpl.SomPrint
        Me.SomSave = tpl.SomSave
        Me.UncCopies = tpl.UncCopies
        Me.UncPrint = tpl.UncPrint
        Me.UncSave = tpl.UncSave
        Me.ValCopies = tpl.ValCopies
        Me.ValPrint = tpl.ValPrint
        Me.ValSave = tpl.ValSave

        Me.DefaultPath = tpl.DefaultPath
        Me.DefaultPrinter = tpl.DefaultPrinter
        Me.DefaultTray = tpl.DefaultTray


        Me.Name = tpl.Name
        Me.ReportPath = AddDirSep(tpl.ReportPath)
        Me.ReportPrinter = tpl.ReportPrinter
        Me.ReportTray = tpl.ReportTray

        ' Goes to the backing field because IsSavedTemplate has no setter.
        _IsSavedTemplate = tpl.IsSavedTemplate
    End Sub

End Class
