Option Compare Text

Imports System.Web.Script.Serialization

''' <summary>
''' This class is needed since JavaScriptSerializer.Deserialize will throw errors when serializing another class with a nested Dictionary.
''' The Fields property is string instead of the desired Dictionary.
''' </summary>
<Serializable()>
Public Class JSONGenericTemplateShell
    ''' <summary>
    ''' JSON property name: TemplateID
    ''' DB Field name: TemplateID
    ''' The unique ID that identifies this Fixed Length Template.
    ''' </summary>
    Public Property TemplateID As Integer
    ''' <summary>
    ''' JSON property name: TemplateName
    ''' DB Field name: TemplateName
    ''' The name of this template.
    ''' </summary>
    Public Property TemplateName As String
    ''' <summary>
    '''  JSON property name: CustomerOwnerID
    '''  DB Field name: CustomerOwnerID
    '''  The ID of the User that created this template.
    ''' </summary>
    Public Property CustomerOwnerID As Integer
    ''' <summary>
    ''' JSON property name: FormName
    ''' DB Field name: FormName
    ''' Name of the Form these saved values are applied to.
    ''' </summary>
    Public Property FormName As String
    ''' <summary>
    ''' JSON property name: Fields
    ''' DB Field names: FieldName and theValue
    ''' 
    ''' This field is stored as a JSON String instead of a Dictionary. Deserializing JSON with a Nested Dictionary causes a error.
    ''' </summary>
    Public Property Fields As String
    Public Property WlLoginID As Integer
    ''' <summary>
    ''' JSON property name: Modified
    ''' The date/time that this template was last modified on.
    ''' </summary>
    Public Property Modified As DateTime

    ''' <summary>
    ''' JavaScriptSerializer needs a parameterless constructor to create the shell.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
''' <summary>
''' Creates instance based off a generic form at runtime. Saves additional field data to a dictionary.
''' </summary>
''' <remarks>
''' Uses JSON serialization to send then retrieved from the server
''' This vb.net Dictionary is serialized to the DB as a Json object
''' Current implementation saves this json as a large string.
''' </remarks>
<Serializable()>
Public Class JSONGenericTemplate
    ''' <summary>
    ''' JSON property name: TemplateID
    ''' DB Field name: TemplateID
    ''' The unique ID that identifies this Fixed Length Template.
    ''' </summary>
    Public Property TemplateID As Integer

    ''' <summary>
    ''' JSON property name: TemplateName
    ''' DB Field name: TemplateName
    ''' The name of this template.
    ''' </summary>
    Public Property TemplateName As String

    ''' <summary>
    '''  JSON property name: CustomerOwnerID
    '''  DB Field name: CustomerOwnerID
    '''  The ID of the User that created this template.
    ''' </summary>
    Public Property CustomerOwnerID As Integer

    ''' <summary>
    ''' JSON property name: FormName
    ''' DB Field name: FormName
    ''' Name of the Form these saved values are applied to.
    ''' </summary>
    Public Property FormName As String

    ''' <summary>
    ''' JSON property name: Fields
    ''' DB Field names: FieldName and theValue
    ''' 
    ''' This is a Key(Name)-Value pair. This dictionary stores names and values of elements on form
    ''' Key: the fieldname is usually the name of the control on the form.
    ''' Value: the value of the control.
    ''' </summary>
    Public Property Fields As Dictionary(Of String, String)

    ''' <summary>
    ''' JSON property name: WlLoginID
    ''' The ID of the splash screen used for generating a QR code pdf on label templates.
    ''' </summary>
    Public Property WlLoginID As Integer

    Public Property Modified As DateTime

    Public Sub New()
        Me.TemplateID = 0
        Me.TemplateName = String.Empty
        Me.CustomerOwnerID = 0
        Me.FormName = String.Empty
        Me.Fields = New Dictionary(Of String, String)
        Me.WlLoginID = 0
        Me.Modified = Nothing
    End Sub

    ''' <summary>
    ''' Converts shellObj into this class.
    ''' </summary>
    ''' <param name="shellObj">shellObj containing valid data. Prefilled data from database or read from json file.</param>
    Public Sub New(ByRef shellObj As JSONGenericTemplateShell)
        ' This constructor does not call New(), so every property, including Fields, comes from
        ' the shell.
        Dim js_ser = New JavaScriptSerializer

        Me.TemplateID = shellObj.TemplateID
        Me.TemplateName = shellObj.TemplateName
        Me.CustomerOwnerID = shellObj.CustomerOwnerID
        Me.FormName = shellObj.FormName
        Me.Fields = js_ser.Deserialize(Of Dictionary(Of String, String))(shellObj.Fields)
        Me.WlLoginID = shellObj.WlLoginID
        Me.Modified = shellObj.Modified
    End Sub

    ''' <summary>
    ''' Creates instance based off a data from an object from an open Oledbreader. 
    ''' </summary>
    ''' <param name="reader">Instance of an active OleDbDataReader with ReaderValues property set.</param>
    Public Sub New(ByRef reader As OleDb.OleDbDataReader)
        ' The reader must already be positioned on the first row of the template, and rows must be
        ' grouped by TemplateID.
        Me.New()
        Me.TemplateID = FVI(reader, "TemplateID")
        Me.TemplateName = FVS(reader, "TemplateName")
        Me.CustomerOwnerID = FVI(reader, "CustomerOwnerID")
        Me.FormName = FVS(reader, "Formname")
        Me.Fields.Add(FVS(reader, "Fieldname"), FVS(reader, "theValue"))
        While reader.Read
            ' The row with the next TemplateID has already been read when the loop exits, so
            ' the caller must use that row before calling Read again.
            If Me.TemplateID <> FVI(reader, "TemplateID") Then Exit While
            ' A repeated field name keeps its last value.
            Me.AddToFields(FVS(reader, "Fieldname"), FVS(reader, "theValue"))
        End While
    End Sub

    Private Function IsInternalTemplate() As Boolean
        ' The = comparisons are case-insensitive under Option Compare Text. List.Contains is
        ' case-sensitive, so it is given a comparer that ignores case.
        If TemplateName = Le("DO NOTHING") OrElse TemplateName = ToFrench("DO NOTHING", False) Then Return True
        If FormName = Le("frmLabelOptions") OrElse FormName = Le("FormLabelOptions") Then
            'label templates
            Return INTERNAL_LABELS.Contains(TemplateName, StringComparer.OrdinalIgnoreCase)
        ElseIf FormName = Le("frmReportOptions") OrElse FormName = Le("FormReportOptions") Then
            'report templates
            Return INTERNAL_REPORTS.Contains(TemplateName, StringComparer.OrdinalIgnoreCase)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Determines whether a generic template is a template loaded from a form. We no longer store what would be formerly knowns as internal templates.
    ''' </summary>
    ''' <param name="templateName">Name of generic template</param>
    ''' <param name="formName">Name of the form, these tend to take the form of "frm*"</param>
    ''' <returns>Returns targeted template is one formerly known as an internal template.</returns>
    Public Shared Function IsInternalTemplate(ByVal templateName As String, ByVal formName As String) As Boolean
        ' Upper-cased because Equals and INTERNAL_LABELS.Contains below compare case-sensitively
        ' against upper-case names; INTERNAL_REPORTS holds "PRINT(x1)", so it ignores case.
        templateName = templateName.ToUpper
        If templateName.Equals(Le("DO NOTHING")) OrElse templateName.Equals(ToFrench("DO NOTHING", False).ToUpper) Then Return True
        ' Form names compare case-insensitively under Option Compare Text.
        If formName = Le("frmLabelOptions") OrElse formName = Le("FormLabelOptions") Then
            'label templates
            Return INTERNAL_LABELS.Contains(templateName)
        ElseIf formName = Le("frmReportOptions") OrElse formName = Le("FormReportOptions") Then
            'report templates
            Return INTERNAL_REPORTS.Contains(templateName, StringComparer.OrdinalIgnoreCase)
        End If
        Return False
    End Function
    ''' <summary>
    ''' The name of the provided field stored in the database as English.
    ''' </summary>
    ''' <param name="_templateName">Template name to check against.</param>
    ''' <param name="_formName">Form name to check against.</param>
    ''' <returns>The English of the full name that is presented in french in the program. Returns the same input name if it is no internal template name is not found or
    ''' the user is not using the french localization.</returns>
    Public Shared Function InternalEnglishTemplateName(ByVal _templateName As String, ByVal _formName As String) As String
        'label templates
        If _formName = Le("frmLabelOptions") OrElse _formName = Le("FormLabelOptions") Then
            ' Returns the list's English entry when the name matches it or its Lt form,
            ' case-insensitively. Names on other forms come back unchanged.
            For Each templateName As String In INTERNAL_LABELS
                If _templateName = templateName OrElse _templateName = Lt(templateName) Then Return templateName
            Next
        Else
            'report templates
            If _formName = Le("frmReportOptions") OrElse _formName = Le("FormReportOptions") Then
                For Each templateName As String In INTERNAL_REPORTS
                    If _templateName = templateName OrElse _templateName = Lt(templateName) Then Return templateName
                Next
            End If
        End If
        Return _templateName
    End Function

    Public Overrides Function ToString() As String
        If String.IsNullOrWhiteSpace(Me.TemplateName) Then
            Return Lt("Blank Generic Template Name")
        ElseIf Me.IsInternalTemplate() Then
            ' Internal templates show their Lt form, while other names show as stored.
            Return Lt(Me.TemplateName)
        Else
            Return Me.TemplateName
        End If
    End Function

    Private Shared ReadOnly INTERNAL_REPORTS As New List(Of String)(New String() {"SAVE ALL", "PRINT(x1) ALL", "PRINT(x1) & SAVE ALL"})
    ''' <summary>
    ''' "SAVE ALL" is in both lists; the form name decides which list applies.
    ''' </summary>
    Private Shared ReadOnly INTERNAL_LABELS As New List(Of String)(New String() {"SAVE ALL STACKABLE", "SAVE ALL", "PRINT ALL STACKABLE", "PRINT ALL", "PRINT & SAVE ALL STACKABLE", "PRINT & SAVE ALL"})

    ''' <summary>
    ''' Name of matching control on form.
    ''' </summary>
    ''' <param name="fieldName">Name of the matching control on form as read from form.</param>
    ''' <param name="fieldValue">Value of matching control on form as read from form.</param>
    Public Sub AddToFields(ByVal fieldName As String, ByVal fieldValue As String)
        ' Overwrites instead of adding, so a repeated name keeps the last value rather than
        ' throwing.
        If Me.Fields.ContainsKey(fieldName) Then
            Me.Fields(fieldName) = fieldValue
        Else
            Me.Fields.Add(fieldName, fieldValue)
        End If
    End Sub

    ''' <summary>
    ''' Gathers data from the form and imports it into this class to be saved to a database.
    ''' </summary>
    ''' <param name="targetForm">Target form that is being saved</param>
    ''' <param name="templateName">Name of this template</param>
    Public Sub LoadFromForm(ByRef targetForm As Form, ByVal templateName As String)
        Me.TemplateName = templateName
        Me.FormName = targetForm.Name
        ' FormName is the control Name of the form, which is what IsInternalTemplate compares
        ' against.
        RecurseSaveControls(targetForm.Controls, templateName, targetForm.Name)
    End Sub

    ''' <summary>
    ''' Adds the values of the given controls and their child controls to the fields.
    ''' </summary>
    ''' <param name="controlList">Controls to read.</param>
    ''' <param name="templateName">Name of this template</param>
    ''' <param name="formName">Name of the form being saved</param>
    Private Sub RecurseSaveControls(ByRef controlList As Control.ControlCollection, ByVal templateName As String, ByVal formName As String)
        ' The exclusion test comes first, so an excluded TabControl, Panel or GroupBox also skips
        ' all its children. Both the name and tag checks ignore case.
        For Each ctl As Control In controlList
            Dim saveToTemplate As Boolean = True
            Dim dbControlValue As String = ""

            'Any control that goes onto a template needs to have a unique identifier beginning with GenericTemplate
            'for now the system is to save all the text values of every textbox, combo box, radio boxes and then create a message to store in the table
            If InStr(ctl.Name, "GenericTemplate") > 0 Or (ctl.Tag IsNot Nothing AndAlso InStr(1, ctl.Tag.ToString, "excludefromtemplate", vbTextCompare) > 0) Then
                'this is the template selection box
                saveToTemplate = False

            ElseIf TypeOf ctl Is TabControl Or TypeOf ctl Is Panel Or TypeOf ctl Is GroupBox Then
                'these recurse with their own ControlCollection
                RecurseSaveControls(ctl.Controls, templateName, formName)

                ' Containers are never stored themselves. TabPage inherits Panel, so each page of
                ' a TabControl recurses as well.
                saveToTemplate = False
            ElseIf TypeOf ctl Is System.Windows.Forms.RadioButton Then
                Dim ric As RadioButton = DirectCast(ctl, RadioButton)
                dbControlValue = BooleanToYesNo(ric.Checked)

            ElseIf TypeOf ctl Is System.Windows.Forms.CheckBox Then
                Dim cbc As CheckBox = DirectCast(ctl, CheckBox)
                dbControlValue = BooleanToYesNo(cbc.Checked)

            ElseIf TypeOf ctl Is System.Windows.Forms.TextBox Or TypeOf ctl Is System.Windows.Forms.ComboBox Then
                ' Every single quote is doubled in the stored value, so O'Neil is stored as
                ' O''Neil.
                dbControlValue = Replace(ctl.Text, "'", "''")
            ElseIf TypeOf ctl Is System.Windows.Forms.ListBox Then
                Dim listItems As New List(Of String)
                For Each item As Object In DirectCast(ctl, ListBox).Items
                    listItems.Add(item.ToString)
                Next
                ' Items are joined with a bar, so A and B give "A|B" and an empty list gives "".
                dbControlValue = String.Join("|", listItems.ToArray)
            Else
                saveToTemplate = False
            End If

            If saveToTemplate Then
                ' The key is the control Name, so two controls with the same Name in different
                ' containers share one entry and the later one wins.
                AddToFields(ctl.Name, dbControlValue)
            End If
        Next
    End Sub
End Class
