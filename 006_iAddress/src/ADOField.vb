' Describes one table column by its ADO data type code, size, optional default and optional
' precision/scale, and renders it as a SQL column definition using types such as TEXT, MEMO, YESNO
' and DECIMAL. ToSQL builds the column clause, relying on MapAdoTypeToAccessSql to translate the
' type code, then appends a DEFAULT clause when a default was given. The shared IsColumn helpers
' classify a raw type code without needing an instance. Counter is the only state that can change
' after construction, so it must be set before ToSQL to produce an autoincrement column.
Option Compare Text
Option Strict On
Option Explicit On
Public Class ADOField
    ''' <summary>
    ''' These private constants use ADO's data type numbering, so any type passed to the
    ''' constructors or the shared helpers must use the same codes.
    ''' </summary>
    Private Const adVarWChar As Integer = 202
    Private Const adWChar As Integer = 130
    Private Const adChar As Integer = 129
    Private Const adVarChar As Integer = 200
    Private Const adLongVarWChar As Integer = 203
    Private Const adLongVarChar As Integer = 201
    Private Const adInteger As Integer = 3
    Private Const adSmallInt As Integer = 2
    Private Const adBigInt As Integer = 20
    Private Const adDouble As Integer = 5
    Private Const adSingle As Integer = 4
    Private Const adCurrency As Integer = 6
    Private Const adDate As Integer = 7
    Private Const adBoolean As Integer = 11
    Private Const adNumeric As Integer = 131
    Private Const adDecimal As Integer = 14
    Private Const adEmpty As Integer = 0
    Private Const adBinary As Integer = 128
    Private Const adVarBinary As Integer = 204
    Private Const adLongVarBinary As Integer = 205
    Private Const adGUID As Integer = 72
    Private Const adUnsignedTinyInt As Integer = 17
    Private Const adTinyInt As Integer = 16
    Private Const adUserDefined As Integer = 132
    Private Const adIUnknown As Integer = 13
    Private Const adIDispatch As Integer = 9
    Private Const adVariant As Integer = 12
    Private Const adBSTR As Integer = 8
    Private Const adVarNumeric As Integer = 139
    Private Const adDBDate As Integer = 133
    Private Const adDBTime As Integer = 134
    Private Const adDBTimeStamp As Integer = 135
    Public ReadOnly Property Name() As String
        Get
            Return Me._Name
        End Get
    End Property
    Public ReadOnly Property Type() As Integer
        Get
            Return Me._Type
        End Get
    End Property
    Public ReadOnly Property Size() As Integer
        Get
            Return Me._Size
        End Get
    End Property
    Public ReadOnly Property DefaultValue() As String
        Get
            Return Me._DefaultValue
        End Get
    End Property
    Public ReadOnly Property Precision() As String
        Get
            Return Me._Precision
        End Get
    End Property
    ''' <summary>
    ''' Only affects ToSQL when Type is adInteger; for every other type the flag is ignored.
    ''' </summary>
    Public Property Counter() As Boolean
        Get
            Return Me._Counter
        End Get
        Set(value As Boolean)
            Me._Counter = value
        End Set
    End Property
    Private _Name As String
    Private _Type As Integer
    Private _Size As Integer
    Private _DefaultValue As String
    ''' <summary>
    ''' Holds either an empty string or a ready-made "(p,s)" suffix that the mapper appends directly
    ''' after DECIMAL.
    ''' </summary>
    Private _Precision As String
    Private _Counter As Boolean

    ''' <summary>
    ''' Leaves Precision empty, so decimal-like types render as a bare DECIMAL; a Nothing default
    ''' means ToSQL emits no DEFAULT clause.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal type As Integer, ByVal size As Integer, Optional ByVal defaultValue As String = Nothing)
        Me._Name = name
        Me._Type = type
        Me._Size = size
        Me._DefaultValue = defaultValue
        Me._Precision = [String].Empty
        Me._Counter = False
    End Sub

    Public Sub New(ByVal name As String, ByVal type As Integer, ByVal size As Integer, ByVal defaultValue As String, ByVal precision As Byte, ByVal numericScale As Byte)
        Me._Name = name
        Me._Type = type
        Me._Size = size
        Me._DefaultValue = defaultValue
        ' For example, precision 18 and scale 4 give "(18,4)", which later renders as
        ' DECIMAL(18,4).
        Me._Precision = String.Format("({0},{1})", precision, numericScale)
        Me._Counter = False
    End Sub

    Public Function ToSQL() As String
        Dim fieldDef As String = ""


        ' The mapper throws NotSupportedException for unknown codes, and ToSQL passes that on.
        ' Every code that maps to TEXT gets a length here, including adEmpty, adUserDefined and
        ' adVariant. For example, "City" with adVarWChar and size 50 gives "[City] TEXT(50)".
        If MapAdoTypeToAccessSql(Me.Type) = "TEXT" Then
            fieldDef = String.Format("[{0}] {1}({2})", Me.Name, MapAdoTypeToAccessSql(Me.Type), Me.Size)
        ElseIf Me.Type = adInteger AndAlso Me.Counter = True Then
            ' The mapped type name is replaced entirely, and Size is not used.
            fieldDef = String.Format("[{0}] AUTOINCREMENT IDENTITY", Me.Name)
        Else
            fieldDef = String.Format("[{0}] {1}", Me.Name, MapAdoTypeToAccessSql(Me.Type))
        End If

        If Me.DefaultValue IsNot Nothing Then
            Select Case Me.Type
                ' Only these four types get a quoted default. Other types that map to TEXT or MEMO
                ' fall to Case Else and keep a default only if it looks numeric.
                Case adChar, adWChar, adVarChar, adVarWChar
                    ' Embedded single quotes are doubled, so O'Brien becomes DEFAULT 'O''Brien'.
                    fieldDef &= String.Format(" DEFAULT '{0}'", Me.DefaultValue.Replace("'", "''"))
                Case Else
                    ' Non-numeric defaults for the remaining types, such as a date or a word, are
                    ' dropped without error. Numeric ones are inserted verbatim, so "0" becomes "
                    ' DEFAULT 0".
                    If IsNumeric(Me.DefaultValue) Then
                        fieldDef &= String.Format(" DEFAULT {0}", Me.DefaultValue)
                    End If
            End Select
        End If
        Return fieldDef
    End Function

    Private Function MapAdoTypeToAccessSql(ByVal adoType As Integer) As String
        Select Case adoType
            Case adChar, adWChar, adVarChar, adVarWChar
                Return "TEXT"
            Case adBSTR, adLongVarChar, adLongVarWChar
                Return "MEMO"
            Case adInteger
                Return "INTEGER"
            Case adSmallInt
                Return "SMALLINT"
            Case adBigInt
                Return "LONG"
            Case adDouble
                Return "DOUBLE"
            Case adSingle
                Return "SINGLE"
            Case adCurrency
                Return "CURRENCY"
            Case adDate, adDBDate, adDBTime, adDBTimeStamp
                Return "DATETIME"
            Case adBoolean
                Return "YESNO"
            Case adGUID, adNumeric, adVarNumeric, adDecimal
                ' Uses the precision suffix when one was set through the second constructor.
                Return If(String.IsNullOrEmpty(Me.Precision), "DECIMAL", String.Format("DECIMAL{0}", Me.Precision))
            Case adEmpty
                Return "TEXT"
            Case adBinary, adVarBinary, adLongVarBinary
                Return "OLEOBJECT"
            Case adTinyInt, adUnsignedTinyInt
                Return "BYTE"
            Case adUserDefined
                Return "TEXT"
            Case adIDispatch, adIUnknown
                Return "OLEOBJECT"
            Case adVariant
                Return "TEXT"
            Case Else
                ' Any code not listed above ends ToSQL with this exception.
                Throw New NotSupportedException(String.Format("Unsupported ADO type: {0}", adoType))
        End Select
    End Function

    ''' <summary>
    ''' Covers the codes that map to TEXT or MEMO except adEmpty, adUserDefined and adVariant, which
    ''' also map to TEXT but return False here.
    ''' </summary>
    Public Shared Function IsColumnString(ByVal dtype As Integer) As Boolean
        Select Case dtype
            Case ADOField.adBSTR, ADOField.adChar, ADOField.adWChar, ADOField.adVarChar, ADOField.adVarWChar, ADOField.adLongVarChar, ADOField.adLongVarWChar
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' The tiny integer codes are not counted as numeric here, although the mapper renders them as
    ''' BYTE.
    ''' </summary>
    Public Shared Function IsColumnNumeric(ByVal dtype As Integer) As Boolean
        Select Case dtype
            Case ADOField.adInteger, ADOField.adSmallInt, ADOField.adDecimal, ADOField.adSingle, ADOField.adDouble, ADOField.adNumeric, ADOField.adVarNumeric, ADOField.adBigInt, ADOField.adCurrency
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsColumnDate(ByVal dtype As Integer) As Boolean
        Select Case dtype
            Case ADOField.adDate, ADOField.adDBDate, ADOField.adDBTime, ADOField.adDBTimeStamp
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' A subset of IsColumnString that leaves out adBSTR, even though the mapper also renders
    ''' adBSTR as MEMO.
    ''' </summary>
    Public Shared Function IsColumnLargeString(ByVal dtype As Integer) As Boolean
        Select Case dtype
            Case ADOField.adLongVarChar, ADOField.adLongVarWChar
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' adTinyInt counts as boolean here but adUnsignedTinyInt does not, although both map to BYTE.
    ''' </summary>
    Public Shared Function IsColumnBoolean(ByVal dtype As Integer) As Boolean
        Select Case dtype
            Case ADOField.adBoolean, ADOField.adTinyInt
                Return True
            Case Else
                Return False
        End Select
    End Function

End Class
