' Stand-in for System.Data.OleDb.OleDbDataAdapter and OleDbCommandBuilder: the framework's
' DbDataAdapter / DbCommandBuilder logic over the OleDb stand-in (SQLite underneath).
Imports System.Data.Common

Namespace Global.System.Data.OleDb

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbRowUpdatingEventArgs
#Else
    Public NotInheritable Class OleDbRowUpdatingEventArgs
#End If
        Inherits RowUpdatingEventArgs
        Public Sub New(dataRow As DataRow, command As IDbCommand, statementType As StatementType, tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub
        Public Shadows Property Command As OleDbCommand
            Get
                Return CType(MyBase.Command, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.Command = value
            End Set
        End Property
    End Class

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbRowUpdatedEventArgs
#Else
    Public NotInheritable Class OleDbRowUpdatedEventArgs
#End If
        Inherits RowUpdatedEventArgs
        Public Sub New(dataRow As DataRow, command As IDbCommand, statementType As StatementType, tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub
        Public Shadows ReadOnly Property Command As OleDbCommand
            Get
                Return CType(MyBase.Command, OleDbCommand)
            End Get
        End Property
    End Class

#If OLEDB_FRIEND Then
    Friend Delegate Sub OleDbRowUpdatingEventHandler(sender As Object, e As OleDbRowUpdatingEventArgs)
#Else
    Public Delegate Sub OleDbRowUpdatingEventHandler(sender As Object, e As OleDbRowUpdatingEventArgs)
#End If
#If OLEDB_FRIEND Then
    Friend Delegate Sub OleDbRowUpdatedEventHandler(sender As Object, e As OleDbRowUpdatedEventArgs)
#Else
    Public Delegate Sub OleDbRowUpdatedEventHandler(sender As Object, e As OleDbRowUpdatedEventArgs)
#End If

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbDataAdapter
#Else
    Public NotInheritable Class OleDbDataAdapter
#End If
        Inherits DbDataAdapter
        Implements ICloneable

        Public Event RowUpdating As OleDbRowUpdatingEventHandler
        Public Event RowUpdated As OleDbRowUpdatedEventHandler

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            Me.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(selectCommandText As String, selectConnectionString As String)
            Me.SelectCommand = New OleDbCommand(selectCommandText, New OleDbConnection(selectConnectionString))
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return CType(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return CType(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand As OleDbCommand
            Get
                Return CType(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        ''' <summary>Fills the table from an ADODB.Recordset (stubs/ADODB), from its current row on.</summary>
        Public Overloads Function Fill(dataTable As DataTable, ADODBRecordSet As Object) As Integer
            Dim rd = CType(ADODBRecordSet.GetType().GetMethod("GetDataReader").Invoke(ADODBRecordSet, Nothing), IDataReader)
            Return MyBase.Fill(dataTable, rd)
        End Function

        Public Overloads Function Fill(dataSet As DataSet, ADODBRecordSet As Object, srcTable As String) As Integer
            If Not dataSet.Tables.Contains(srcTable) Then dataSet.Tables.Add(srcTable)
            Return Fill(dataSet.Tables(srcTable), ADODBRecordSet)
        End Function

        Protected Overrides Function CreateRowUpdatingEvent(dataRow As DataRow, command As IDbCommand, statementType As StatementType, tableMapping As DataTableMapping) As RowUpdatingEventArgs
            Return New OleDbRowUpdatingEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Function CreateRowUpdatedEvent(dataRow As DataRow, command As IDbCommand, statementType As StatementType, tableMapping As DataTableMapping) As RowUpdatedEventArgs
            Return New OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, CType(value, OleDbRowUpdatingEventArgs))
        End Sub

        Protected Overrides Sub OnRowUpdated(value As RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, CType(value, OleDbRowUpdatedEventArgs))
        End Sub

        Private Function CloneAdapter() As Object Implements ICloneable.Clone
            Dim a As New OleDbDataAdapter()
            a.SelectCommand = SelectCommand
            a.InsertCommand = InsertCommand
            a.UpdateCommand = UpdateCommand
            a.DeleteCommand = DeleteCommand
            Return a
        End Function
    End Class

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbCommandBuilder
#Else
    Public NotInheritable Class OleDbCommandBuilder
#End If
        Inherits DbCommandBuilder

        Public Sub New()
            QuotePrefix = "["
            QuoteSuffix = "]"
        End Sub

        Public Sub New(adapter As OleDbDataAdapter)
            Me.New()
            DataAdapter = adapter
        End Sub

        Public Shadows Property DataAdapter As OleDbDataAdapter
            Get
                Return CType(MyBase.DataAdapter, OleDbDataAdapter)
            End Get
            Set(value As OleDbDataAdapter)
                MyBase.DataAdapter = value
            End Set
        End Property

        Public Shadows Function GetInsertCommand() As OleDbCommand
            Return CType(MyBase.GetInsertCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetInsertCommand(useColumnsForParameterNames As Boolean) As OleDbCommand
            Return CType(MyBase.GetInsertCommand(useColumnsForParameterNames), OleDbCommand)
        End Function

        Public Shadows Function GetUpdateCommand() As OleDbCommand
            Return CType(MyBase.GetUpdateCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetUpdateCommand(useColumnsForParameterNames As Boolean) As OleDbCommand
            Return CType(MyBase.GetUpdateCommand(useColumnsForParameterNames), OleDbCommand)
        End Function

        Public Shadows Function GetDeleteCommand() As OleDbCommand
            Return CType(MyBase.GetDeleteCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetDeleteCommand(useColumnsForParameterNames As Boolean) As OleDbCommand
            Return CType(MyBase.GetDeleteCommand(useColumnsForParameterNames), OleDbCommand)
        End Function

        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, datarow As DataRow, statementType As StatementType, whereClause As Boolean)
            Dim p = CType(parameter, OleDbParameter)
            Dim t = TryCast(datarow("DataType"), Type)
            If t IsNot Nothing Then p.OleDbType = JetSql.OleDbTypeOf(t)
        End Sub

        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal.ToString()
        End Function

        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
            Dim a = CType(adapter, OleDbDataAdapter)
            ' The base class calls this for the adapter it drops (still its DataAdapter) and for
            ' the one it takes (not yet its DataAdapter).
            If a Is MyBase.DataAdapter Then
                RemoveHandler a.RowUpdating, AddressOf OnRowUpdating
            Else
                AddHandler a.RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(sender As Object, e As OleDbRowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub

        Public Overrides Function QuoteIdentifier(unquotedIdentifier As String) As String
            Return QuotePrefix & unquotedIdentifier & QuoteSuffix
        End Function

        Public Overrides Function UnquoteIdentifier(quotedIdentifier As String) As String
            Return quotedIdentifier.TrimStart("["c).TrimEnd("]"c)
        End Function
    End Class

End Namespace
