' Reads ADODB field values into .NET types, and checks whether a recordset has a named column.
' Each typed reader substitutes a fixed value for DBNull or Nothing: an empty string, NaN, a
' caller default, Short.MaxValue, a year-1 date or False. Option Compare Text makes the = string
' comparisons in this module case-insensitive. FVSADODB formats date fields itself through
' FVDateADODB, while the numeric and Boolean readers convert through the value's ToString.
Option Compare Text

Imports ADODB


Module modSTDRecordSetUtilsADODB

#Region "ADODB Recordset Field Values"
    'Broke into these functions that are typed to avoid performance hits
    Public Function FVADODB(f As ADODB.Field) As Object
        ' Null date-type fields come back as an empty string and other null fields as Nothing, so
        ' the empty value callers get depends on the column type.
        If IsDBNull(f.Value) OrElse f.Value Is Nothing Then
            Select Case f.Type
                Case ADODB.DataTypeEnum.adDBTimeStamp, ADODB.DataTypeEnum.adDBDate, ADODB.DataTypeEnum.adDate, DataTypeEnum.adDBTime
                    Return ""
                Case Else
                    Return Nothing
            End Select
        Else
            Return f.Value
        End If
    End Function
    <System.Runtime.CompilerServices.Extension()> Public Function FVSADODB(f As ADODB.Field) As String
        Return FVSADODB(f, String.Empty)
    End Function
    ''' <summary>
    ''' An empty or whitespace dateFormat selects the automatic formats below; any other value is
    ''' applied to both date columns and time columns.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> Public Function FVSADODB(f As ADODB.Field, dateFormat As String) As String
        If IsDBNull(f.Value) OrElse f.Value Is Nothing Then
            Return String.Empty
        Else
            Select Case f.Type
                Case DataTypeEnum.adDate, DataTypeEnum.adDBDate
                    Dim dateConvertedValue As Date = FVDateADODB(f)
                    If String.IsNullOrWhiteSpace(dateFormat) Then
                        ' A value whose 12-hour time text differs from the midnight text prints
                        ' with date and time; a value at midnight prints as yyyy-MM-dd only.
                        If dateConvertedValue.ToString("hh:mm:ss tt") <> Le("12:00:00 AM") Then
                            Dim dateOnlyString As String = dateConvertedValue.ToString("yyyy-MM-dd")
                            ' 0001-01-01 is Date.MinValue and 1899-12-30 is the OLE Automation
                            ' zero date; a value on either day is taken as a pure time and printed
                            ' as a 12-hour time only.
                            If dateOnlyString = "0001-01-01" OrElse dateOnlyString = "1899-12-30" Then
                                Return dateConvertedValue.ToString("hh:mm:ss tt")
                            End If

                            Return dateConvertedValue.ToString("yyyy-MM-dd HH:mm:ss")
                        Else
                            Return dateConvertedValue.ToString("yyyy-MM-dd")
                        End If
                    Else
                        Return dateConvertedValue.ToString(dateFormat)
                    End If
                ' Time and timestamp columns always print the full date and 24-hour time when no
                ' format is given, even when the date part is a placeholder day.
                Case DataTypeEnum.adDBTime, DataTypeEnum.adDBTimeStamp
                    Dim dateConvertedValue As Date = FVDateADODB(f)
                    If String.IsNullOrWhiteSpace(dateFormat) Then
                        Return dateConvertedValue.ToString("yyyy-MM-dd HH:mm:ss")
                    Else
                        Return dateConvertedValue.ToString(dateFormat)
                    End If
                Case Else
                    If f.Value Is Nothing Then
                        Return ""
                    Else
                        Return f.Value.ToString()
                    End If
            End Select
        End If
    End Function
    ''' <summary>
    ''' NaN marks a null here, so callers must test with Double.IsNaN, because NaN never compares
    ''' equal to itself.
    ''' </summary>
    Public Function FVDADODB(f As ADODB.Field) As Double
        If IsDBNull(f.Value) OrElse f.Value Is Nothing Then
            Return Double.NaN
        Else
            Return GetAnyDouble(f.Value.ToString)
        End If
    End Function
    Public Function FVSingleADODB(f As ADODB.Field, defaultValue As Single) As Single
        If IsDBNull(f.Value) OrElse f.Value Is Nothing Then
            Return defaultValue
        Else
            Return GetAnySingle(f.Value.ToString)
        End If
    End Function
    Public Function FVIADODB(f As ADODB.Field, Optional defaultValue As Integer = 0) As Integer
        If IsDBNull(f.Value) OrElse f.Value Is Nothing Then
            Return defaultValue
        Else
            Return GetAnyInteger(f.Value.ToString)
        End If
    End Function
    ''' <summary>
    ''' Short.MaxValue stands for null, so it cannot be told apart from a stored value of 32767.
    ''' </summary>
    Public Function FVShortADODB(f As ADODB.Field) As Short
        If IsDBNull(f.Value) OrElse f.Value Is Nothing Then
            Return Short.MaxValue
        Else
            Return GetAnyShort(f.Value.ToString)
        End If
    End Function
    ''' <summary>
    ''' New Date(0) is 0001-01-01 at midnight, a day that FVSADODB treats as time-only.
    ''' </summary>
    Public Function FVDateADODB(f As ADODB.Field) As Date
        If IsDBNull(f.Value) OrElse f.Value Is Nothing Then
            Return New Date(0)
        Else
            Return Convert.ToDateTime(f.Value)
        End If
    End Function
    Public Function FVBADODB(f As ADODB.Field) As Boolean
        If IsDBNull(f.Value) OrElse f.Value Is Nothing Then
            Return False
        Else
            Return GetAnyBoolean(f.Value.ToString)
        End If
    End Function

    ''' <summary>
    ''' Both names are trimmed and upper-cased before comparing, and a Nothing recordset gives
    ''' False.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> Public Function DoesColumnExistInRecordset(ByRef rs As Recordset, ByRef Column As String) As Boolean
        If rs IsNot Nothing Then
            For i = 0 To rs.Fields.Count - 1
                If rs.Fields(i).Name.Trim.ToUpper.Equals(Column.Trim.ToUpper) Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function
    ''' <summary>
    ''' Unlike DoesColumnExistInRecordset, this does not trim names, and any runtime error jumps to
    ''' L0 and returns False.
    ''' </summary>
    Public Function FieldExistsGeneric(ByRef fieldName As String, ByRef rs As Recordset) As Boolean
        On Error GoTo L0
        If rs Is Nothing Then Return False
        For i = 0 To rs.Fields.Count - 1
            If rs.Fields(i).Name.ToUpper = fieldName.ToUpper Then
                Return True
            End If
        Next
L0:
        Return False
    End Function

#End Region

End Module
