' Reads origin-destination rows for one three-character entry zip from table ML201A and passes
' each row to CacheOrigDest.LoadOrigDestList, which fills the supplied map. The map parameter
' shadows the module-level field of the same name.
Imports System.Data.OleDb

Module modCacheLoader

    Public CacheCarrierRouteMap As New Dictionary(Of String, CacheCarrierRoute)
    Public cacheOrigDestMap As New Dictionary(Of String, CacheOrigDest)

#Region "Load Cache origdest"

    Public Function LoadAllOrigDest(ByRef pDB As DBOLE, ByVal originZip As String, ByRef cacheOrigDestMap As Dictionary(Of String, CacheOrigDest)) As Boolean
        Dim tempOrigin As String
        Dim continueflg As Boolean

        continueflg = True
        'This is for getting all unique set of origin and destination pairs
        tempOrigin = originZip.Substring(0, 3)
        Using command As New OleDbCommand("SELECT * FROM [ML201A] WHERE [entryZip]=@fs1", pDB.connection)
            command.Parameters.Clear()
            command.Parameters.Add("@fs1", OleDbType.VarWChar).Value = tempOrigin
            Using reader As OleDb.OleDbDataReader = command.ExecuteReader()
                While reader.Read
                    ' Once LoadOrigDestList returns False, the remaining rows are read but not
                    ' loaded, and the function returns False.
                    If continueflg Then
                        continueflg = CacheOrigDest.LoadOrigDestList(FVS(reader, "entryZip"), FVS(reader, "destinationZips"), cacheOrigDestMap)
                    Else
                        continueflg = False
                    End If
                End While
            End Using
        End Using
        Return continueflg
    End Function

#End Region

End Module
