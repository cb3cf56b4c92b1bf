' Keeps a named set of form settings as pairs of control name and value, tagged with the form they
' belong to. An instance is filled from a JSONGenericTemplateShell whose Fields is JSON text, from
' consecutive data-reader rows that carry one field each, or by walking a Windows Forms form's
' controls. Every route except the shell writes through AddToFields, so a repeated name keeps its
' last value. The shared lists mark built-in label and report templates, which ToString shows
' through Lt. Option Compare Binary makes = and InStr case-sensitive.
Option Compare Binary

Imports System.Web.Script.Serialization

<Serializable()> Public Class JSONGenericTemplate
    Public Property TemplateID As Integer = 0
    Public Property TemplateName As String = String.Empty
    Public Property CustomerOwnerID As Integer = 0
    Public Property FormName As String = String.Empty
    Public Property Fields As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Public Property WlLoginID As Integer = 0
    Public Property Modified As Date = Nothing

    ''' <summary>
    ''' Upper-case built-in names for the report option forms. The next list holds the names for the
    ''' label option forms.
    ''' </summary>
    Private Shared ReadOnly INTERNAL_REPORTS As New List(Of String) From {"SAVE ALL", "PRINT(x1) ALL", "PRINT(x1) & SAVE ALL"}
    Private Shared ReadOnly INTERNAL_LABELS As New List(Of String) From {"SAVE ALL STACKABLE", "SAVE ALL", "PRINT ALL STACKABLE", "PRINT ALL", "PRINT & SAVE ALL STACKABLE", "PRINT & SAVE ALL"}

    Public Sub New()
        'default constructor
    End Sub

    ''' <summary>
    ''' Copies the shell's scalar values and deserializes its Fields text, a JSON object of strings
    ''' such as {"txtName":"x"}, into a new dictionary.
    ''' </summary>
    Public Sub New(ByRef shellObj As JSONGenericTemplateShell)
        Dim serializer As New JavaScriptSerializer
        TemplateID = shellObj.TemplateID
        TemplateName = shellObj.TemplateName
        CustomerOwnerID = shellObj.CustomerOwnerID
        FormName = shellObj.FormName
        Fields = serializer.Deserialize(Of Dictionary(Of String, String))(shellObj.Fields)
        WlLoginID = shellObj.WlLoginID
        Modified = shellObj.Modified
    End Sub

    ''' <summary>
    ''' The reader must already be on this template's first row. Rows are consumed while TemplateID
    ''' matches. The reader is left on the next template's first row, so the next instance can be
    ''' built from it without calling Read. Any exception is passed on to the caller.
    ''' </summary>
    Public Sub New(ByRef reader As System.Data.OleDb.OleDbDataReader)
        Me.New()
        TemplateID = FVI(reader, "TemplateID")
        TemplateName = FVS(reader, "TemplateName")
        CustomerOwnerID = FVI(reader, "CustomerOwnerID")
        FormName = FVS(reader, "Formname")
        ' Fields is still empty at this point, so Add cannot meet a duplicate key. Later rows go
        ' through AddToFields, so a field that repeats within one template keeps the value from
        ' its last row.
        Fields.Add(FVS(reader, "Fieldname"), FVS(reader, "theValue"))
        While reader.Read
            If TemplateID <> FVI(reader, "TemplateID") Then
                Exit While
            End If
            AddToFields(FVS(reader, "Fieldname"), FVS(reader, "theValue"))
        End While
    End Sub

    ''' <summary>
    ''' DO NOTHING counts as internal on any form. A list entry counts only when FormName is one of
    ''' the two label form names or one of the two report form names. DO NOTHING and the form names
    ''' are compared exactly.
    ''' </summary>
    Private Function IsInternalTemplate() As Boolean
        ' TemplateName matches the list entries in any letter case.
        If TemplateName = Le("DO NOTHING") OrElse TemplateName = ToFrench("DO NOTHING", False) Then Return True
        If FormName = Le("frmLabelOptions") OrElse FormName = Le("FormLabelOptions") Then Return INTERNAL_LABELS.Contains(TemplateName, StringComparer.OrdinalIgnoreCase)
        If FormName = Le("frmReportOptions") OrElse FormName = Le("FormReportOptions") Then Return INTERNAL_REPORTS.Contains(TemplateName, StringComparer.OrdinalIgnoreCase)
        Return False
    End Function

    'tried a global approach, but we keep innovating...
    Public Shared Function IsInternalTemplate(templateName As String, formName As String) As Boolean
        templateName = templateName.ToUpper
        If templateName.Equals(Le("DO NOTHING")) OrElse templateName.Equals(ToFrench("DO NOTHING", False).ToUpper) Then Return True
        If formName = Le("frmLabelOptions") OrElse formName = Le("FormLabelOptions") Then Return INTERNAL_LABELS.Contains(templateName)
        If formName = Le("frmReportOptions") OrElse formName = Le("FormReportOptions") Then Return INTERNAL_REPORTS.Contains(templateName, StringComparer.OrdinalIgnoreCase)
        Return False
    End Function

    'return the English name of the internal template, or just return the template name if it's not internal
    Public Shared Function InternalEnglishTemplateName(_templateName As String, _formName As String) As String
        If _formName = Le("frmLabelOptions") OrElse _formName = Le("FormLabelOptions") Then
            For Each _template In INTERNAL_LABELS
                If _templateName = _template OrElse _templateName = Lt(_template) Then Return _template
            Next
        ElseIf _formName = Le("frmReportOptions") OrElse _formName = Le("FormReportOptions") Then
            For Each _template In INTERNAL_REPORTS
                If _templateName = _template OrElse _templateName = Lt(_template) Then Return _template
            Next
        End If
        Return _templateName
    End Function

    ''' <summary>
    ''' A blank name gives the Lt placeholder, a built-in template gives Lt of its stored name, and
    ''' any other name is returned as stored.
    ''' </summary>
    Public Overrides Function ToString() As String
        'GENERIC TEMPLATES can handle all the language nastiness internally
        If String.IsNullOrWhiteSpace(TemplateName) Then Return Lt("Blank Generic Template Name")
        If IsInternalTemplate() Then Return Lt(TemplateName)
        Return TemplateName
    End Function

    ''' <summary>
    ''' An existing key is overwritten, so the last value written for a control name wins.
    ''' </summary>
    Public Sub AddToFields(fieldName As String, fieldValue As String)
        If Fields.ContainsKey(fieldName) Then
            Fields(fieldName) = fieldValue
        Else
            Fields.Add(fieldName, fieldValue)
        End If
    End Sub
    ''' <summary>
    ''' Entries already in Fields that match no control on the form are kept.
    ''' </summary>
    Public Sub LoadFromForm(ByRef targetForm As Form, templateName As String)
        Me.TemplateName = templateName
        FormName = targetForm.Name
        RecurseSaveControls(targetForm.Controls, templateName, targetForm.Name)
    End Sub
    Private Sub RecurseSaveControls(ByRef controlList As Control.ControlCollection, templateName As String, formName As String)
        Dim saveIt As Boolean
        Dim saveStr As String
        For Each jj As Control In controlList
            saveIt = True
            saveStr = ""
            ' Skips a control whose name contains GenericTemplate (case-sensitive) or whose Tag
            ' contains excludefromtemplate in any letter case.
            If 0 < InStr(jj.Name, "GenericTemplate") Or (jj.Tag IsNot Nothing AndAlso 0 < InStr(1, jj.Tag.ToString, "excludefromtemplate", CompareMethod.Text)) Then
                saveIt = False
            ElseIf TypeOf jj Is TabControl Or TypeOf jj Is Panel Or TypeOf jj Is GroupBox Then
                RecurseSaveControls(jj.Controls, templateName, formName)
                saveIt = False
            ElseIf TypeOf jj Is RadioButton Then
                Dim j As RadioButton = DirectCast(jj, RadioButton)
                saveStr = BooleanToYesNo(j.Checked)
            ElseIf TypeOf jj Is CheckBox Then
                Dim j As CheckBox = DirectCast(jj, CheckBox)
                saveStr = BooleanToYesNo(j.Checked)
            ElseIf TypeOf jj Is TextBox Or TypeOf jj Is ComboBox Then
                ' Single quotes are doubled, so "it's" is stored as "it''s".
                saveStr = Replace(jj.Text, "'", "''")
            ElseIf TypeOf jj Is ListBox Then
                Dim j As ListBox = DirectCast(jj, ListBox)
                Dim itemsList As New List(Of String)
                For Each k In j.Items
                    itemsList.Add(k.ToString)
                Next
                ' Items A and B give "A|B". An empty list gives an empty string.
                saveStr = String.Join("|", itemsList.ToArray)
            Else
                ' Any other control type is neither saved nor searched for children.
                saveIt = False
            End If
            If saveIt Then
                AddToFields(jj.Name, saveStr)
            End If
        Next
    End Sub
End Class
