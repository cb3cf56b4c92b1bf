' Keeps the job database's ADO connection and addlist recordset and opens or closes them. The
' fields dbADO and rsADO are the shared state, read either directly or through the DbTemp and
' Rstemp properties, and ScriptIgnore keeps them out of JavaScriptSerializer output. Every close
' path releases the recordset before the database. OpenADO opens the handles of ImpFile rather
' than those of the instance it is called on, and CloseADO reports whether anything was closed so
' that callers know whether to reopen.
Imports System.Web.Script.Serialization
Imports System.Data.OleDb

<Serializable>
Partial Public Class JobInformationDB
    Inherits JobInformation

    <ScriptIgnore()> Public dbADO As DBADO = Nothing
    <ScriptIgnore()> Public rsADO As ADODB.Recordset = Nothing

    ''' <summary>
    ''' CloseJobDB runs first, so any handles already open are released before new ones replace
    ''' them. The addlist recordset is opened only when asked for.
    ''' </summary>
    Public Sub OpenJobDB(Optional openAddlist As Boolean = False)

        CloseJobDB()
        DbTemp = DBADO.OpenDatabase(WorkName)
        If openAddlist Then
            Rstemp = DbTemp.OpenTable("addlist", False, False)
        End If
    End Sub

    Public Sub CloseJobDB()

        If Rstemp IsNot Nothing Then
            Rstemp.Close()
            Rstemp = Nothing
        End If

        If DbTemp IsNot Nothing Then
            DbTemp.Close()
            DbTemp = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The job is marked as not loaded only when something was actually closed.
    ''' </summary>
    Public Function CloseCurrentJobDBHandle() As Boolean
        Dim retBool As Boolean

        retBool = CloseADO()

        If retBool Then
            ImpFile.jobLoaded = False
        End If

        Return retBool
    End Function
    ''' <summary>
    ''' The job is marked as loaded whatever OpenADO managed to open.
    ''' </summary>
    Public Sub OpenCurrentJobDBHandle()

        OpenADO()
        ImpFile.jobLoaded = True

    End Sub

    ''' <summary>
    ''' Close recordset/database for the WorkName table
    ''' </summary>
    Public Function CloseADO() As Boolean

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter JobInformationDB.CloseADO")
        Dim watch As Stopwatch = Stopwatch.StartNew()
        watch.Reset()
        watch.Start()
        Dim result As Boolean = False

        ' Each handle gets its own Try so that a failure closing the recordset is logged and does
        ' not stop the database from closing. The Finally clears the field either way.
        Try
            If rsADO IsNot Nothing Then
                rsADO.Close()
                ' result becomes True only after a Close succeeds, so a handle whose Close throws
                ' does not count.
                result = True
            End If
        Catch ex As Exception
            D.FileLog(D.LOG_FILE_GENERIC, ex, "In JobInformation.CloseADO - closing the recordset")
        Finally
            rsADO = Nothing
        End Try

        Try
            If dbADO IsNot Nothing Then
                dbADO.Close()
                result = True
            End If
        Catch ex As Exception
            D.FileLog(D.LOG_FILE_GENERIC, ex, "In JobInformation.CloseADO - closing the database")
        Finally
            dbADO = Nothing
        End Try

        GC.Collect()

        watch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit JobInfomationDB.CloseADO:" + (watch.Elapsed.ToString()))
        Return result
    End Function

    ''' <summary>
    ''' Open recordset/database for the WorkName table
    ''' </summary>
    Public Sub OpenADO()
        OpenADO(ImpFile.WorkName, "addlist")
    End Sub
    Public Sub OpenADO(databasePath As String, tablename As String)
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter JobInformation.OpenADO")
        Dim watch As Stopwatch = Stopwatch.StartNew()
        watch.Reset()
        watch.Start()

        ' Only handles that are Nothing are opened, so calling this while the job is open leaves
        ' the existing handles in place.
        If ImpFile.DbTemp Is Nothing Then
            ImpFile.DbTemp = DBADO.OpenDatabaseRetry(databasePath)
        End If

        ' The recordset is opened only once a database handle exists.
        If ImpFile.DbTemp IsNot Nothing And ImpFile.Rstemp Is Nothing Then
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable(tablename, False, False)
        End If

        watch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit JobInforamtion.OpenADO:" + (watch.Elapsed.ToString()))
    End Sub


    Public Property Rstemp As ADODB.Recordset
        Set(value As ADODB.Recordset)
            rsADO = value
        End Set
        Get
            Return rsADO
        End Get
    End Property

    Public Property DbTemp As DBADO
        Set(value As DBADO)
            dbADO = value
        End Set
        Get
            Return dbADO
        End Get
    End Property

End Class
