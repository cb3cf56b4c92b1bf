' Holds the settings for one automated job and fills them from an XML string. loadXML parses the
' text and walks it recursively. Each element that is not walked as a group is matched by name to
' one field. File paths go through AMFile.file, so their folder, name and extension are split at
' once. The other public fields are not set by this code.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System
Imports System.Xml
Imports System.Data
Imports CanPocadCLI

Friend Class AutoJob


    Public inputFile As AMFile
    Public outputFile As AMFile
    Public rejectFile As AMFile

    Public fileType As Short
    Public hasHeader As Boolean
    Public characterSet As String
    Public fixedLengthSchema As String
    Public textDelimiter As String
    Public tabDelimited As Boolean
    Public csvDelimited As Boolean
    Public specifyDelimiter As String

    Public isSet As Boolean

    Public HasInfo As Boolean

    Public origDest As Boolean
    Public PreAdd As Short
    Public PostAdd As Short

    Public pBar As pBar

    Public db As DBOLE
    Public dt As DataTable

    Public cancel As Boolean

    Public txtFileType As String

    Public recordCount As Integer
    Public tableName As String

    Public lstSep As ListBox

    Public labelFile As Boolean
    Public labelSeparator As String

    'label_type
    Public labelType As String

    'fixed_lines
    Public fixedLines As Short

    ''' <summary>
    ''' The three file holders must exist before loadXML runs, because load_Node assigns into them;
    ''' the constructor creates them.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        inputFile = New AMFile
        outputFile = New AMFile
        rejectFile = New AMFile

        db = Nothing
        dt = Nothing
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

#Region "XML_INPUT"

    ''' <summary>
    ''' Returns False only when the text is not well-formed XML, and in that case no field has
    ''' changed yet. Other errors, such as non-numeric text in a numeric setting, are not caught
    ''' here and leave any settings already read in place.
    ''' </summary>
    Public Function loadXML(ByRef xmlString As String) As Boolean
        Try
            Dim xmldoc As New XmlDocument
            xmldoc.LoadXml(xmlString)

            Dim root As XmlElement = xmldoc.DocumentElement
            examine_Node(root)

            Return True
        Catch xmle As XmlException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Elements with more than one child node are walked as groups. Any other element is read as a
    ''' single setting. Comments and text between the elements are passed over.
    ''' </summary>
    Private Sub examine_Node(ByRef parentNode As XmlElement)
        For Each node As XmlElement In parentNode.ChildNodes.OfType(Of XmlElement)()
            ' An element with a single child is read as a setting under its own name, so a group
            ' holding exactly one element is not walked.
            If node.ChildNodes.Count > 1 Then
                examine_Node(node)
            Else
                load_Node(node)
            End If
        Next
    End Sub

    Private Sub load_Node(ByRef node As XmlElement)
        ' Names are matched without regard to case. An unknown name only shows a warning, and the
        ' walk then goes on.
        Select Case UCase(node.Name)
            Case "INPUT_FILE"
                inputFile.file = GetNodeValue(node, "")
            Case "REJECT_FILE"
                rejectFile.file = GetNodeValue(node, "")
            Case "FIELDS_PRE"
                ' A blank value becomes "0". Text that is not a whole number within -32768 to
                ' 32767, such as "40000", makes Convert.ToInt16 throw.
                PreAdd = Convert.ToInt16(GetNodeValue(node, "0"))
            Case "FIELDS_POST"
                PostAdd = Convert.ToInt16(GetNodeValue(node, "0"))
            Case "HAS_HEADER"
                hasHeader = yesToBoolean(GetNodeValue(node, ""))
            Case "LABEL_FILE"
                labelFile = yesToBoolean(GetNodeValue(node, ""))
            Case "LABEL_FIXED_LINES"
                fixedLines = Convert.ToInt16(GetNodeValue(node, "0"))
            Case "LABEL_TYPE"
                labelType = GetNodeValue(node, "")
            Case Else
                MsgBox(node.Name & " " & Lt("not specified in CASortDetails Load_Node code.") & vbCrLf & _
                        Lt("Your sort component may be out of date.") & Le("IADD:2106"), vbOKOnly, Lt("Warning"))
        End Select
    End Sub

    ''' <summary>
    ''' Only the first character is tested, so "Yes" and "y" give True, while "true" and an empty
    ''' string give False.
    ''' </summary>
    Public Function yesToBoolean(ByRef value As String) As Boolean
        If Left(value, 1) = "Y" Or Left(value, 1) = "y" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function GetNodeValue(ByRef node As XmlElement, ByRef nullValue As String) As String
        ' Text that is only whitespace counts as missing. Other text is returned as it stands,
        ' including any surrounding spaces.
        If String.IsNullOrWhiteSpace(node.InnerText) Then
            Return nullValue
        Else
            Return node.InnerText
        End If
    End Function

#End Region

End Class
