' Stand-in for the COM library ADODB (Microsoft ActiveX Data Objects 2.x): its enums, with ADO's
' values, as far as the program uses them.
Namespace ADODB

    Public Enum DataTypeEnum
        adEmpty = 0
        adTinyInt = 16
        adSmallInt = 2
        adInteger = 3
        adBigInt = 20
        adUnsignedTinyInt = 17
        adUnsignedSmallInt = 18
        adUnsignedInt = 19
        adUnsignedBigInt = 21
        adSingle = 4
        adDouble = 5
        adCurrency = 6
        adDecimal = 14
        adNumeric = 131
        adBoolean = 11
        adError = 10
        adUserDefined = 132
        adVariant = 12
        adIDispatch = 9
        adIUnknown = 13
        adGUID = 72
        adDate = 7
        adDBDate = 133
        adDBTime = 134
        adDBTimeStamp = 135
        adBSTR = 8
        adChar = 129
        adVarChar = 200
        adLongVarChar = 201
        adWChar = 130
        adVarWChar = 202
        adLongVarWChar = 203
        adBinary = 128
        adVarBinary = 204
        adLongVarBinary = 205
        adChapter = 136
        adFileTime = 64
        adPropVariant = 138
        adVarNumeric = 139
        adArray = 8192
    End Enum

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Enum CursorLocationEnum
        adUseNone = 1
        adUseServer = 2
        adUseClient = 3
        adUseClientBatch = 3
    End Enum

    <Flags>
    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
        adStateConnecting = 2
        adStateExecuting = 4
        adStateFetching = 8
    End Enum

    <Flags>
    Public Enum ConnectModeEnum
        adModeUnknown = 0
        adModeRead = 1
        adModeWrite = 2
        adModeReadWrite = 3
        adModeShareDenyRead = 4
        adModeShareDenyWrite = 8
        adModeShareExclusive = 12
        adModeShareDenyNone = 16
        adModeRecursive = 4194304
    End Enum

    Public Enum CommandTypeEnum
        adCmdUnspecified = -1
        adCmdText = 1
        adCmdTable = 2
        adCmdStoredProc = 4
        adCmdUnknown = 8
        adCmdFile = 256
        adCmdTableDirect = 512
    End Enum

    <Flags>
    Public Enum ExecuteOptionEnum
        adOptionUnspecified = -1
        adAsyncExecute = 16
        adAsyncFetch = 32
        adAsyncFetchNonBlocking = 64
        adExecuteNoRecords = 128
        adExecuteStream = 1024
        adExecuteRecord = 2048
    End Enum

    Public Enum SchemaEnum
        adSchemaTables = 20
        adSchemaColumns = 4
        adSchemaIndexes = 12
        adSchemaPrimaryKeys = 28
        adSchemaViews = 23
        adSchemaProviderSpecific = -1
    End Enum

    Public Enum AffectEnum
        adAffectCurrent = 1
        adAffectGroup = 2
        adAffectAll = 3
        adAffectAllChapters = 4
    End Enum

    Public Enum PositionEnum
        adPosUnknown = -1
        adPosBOF = -2
        adPosEOF = -3
    End Enum

    Public Enum EditModeEnum
        adEditNone = 0
        adEditInProgress = 1
        adEditAdd = 2
        adEditDelete = 4
    End Enum

    Public Enum SearchDirectionEnum
        adSearchForward = 1
        adSearchBackward = -1
    End Enum

    Public Enum SeekEnum
        adSeekFirstEQ = 1
        adSeekLastEQ = 2
        adSeekAfterEQ = 4
        adSeekAfter = 8
        adSeekBeforeEQ = 16
        adSeekBefore = 32
    End Enum

    Public Enum FilterGroupEnum
        adFilterNone = 0
        adFilterPendingRecords = 1
        adFilterAffectedRecords = 2
        adFilterFetchedRecords = 3
        adFilterConflictingRecords = 5
    End Enum

    Public Enum BookmarkEnum
        adBookmarkCurrent = 0
        adBookmarkFirst = 1
        adBookmarkLast = 2
    End Enum

    Public Enum CursorOptionEnum
        adHoldRecords = 256
        adMovePrevious = 512
        adAddNew = 16778240
        adDelete = 16779264
        adUpdate = 16809984
        adBookmark = 8192
        adApproxPosition = 16384
        adUpdateBatch = 65536
        adResync = 131072
        adNotify = 262144
        adFind = 524288
        adSeek = 4194304
        adIndex = 8388608
    End Enum

    <Flags>
    Public Enum FieldAttributeEnum
        adFldUnspecified = -1
        adFldMayDefer = 2
        adFldUpdatable = 4
        adFldUnknownUpdatable = 8
        adFldFixed = 16
        adFldIsNullable = 32
        adFldMayBeNull = 64
        adFldLong = 128
        adFldRowID = 256
        adFldRowVersion = 512
        adFldCacheDeferred = 4096
        adFldIsChapter = 8192
        adFldNegativeScale = 16384
        adFldKeyColumn = 32768
    End Enum

    Public Enum ParameterDirectionEnum
        adParamUnknown = 0
        adParamInput = 1
        adParamOutput = 2
        adParamInputOutput = 3
        adParamReturnValue = 4
    End Enum

    Public Enum RecordStatusEnum
        adRecOK = 0
        adRecNew = 1
        adRecModified = 2
        adRecDeleted = 4
        adRecUnmodified = 8
    End Enum

    Public Enum PersistFormatEnum
        adPersistADTG = 0
        adPersistXML = 1
    End Enum

    Public Enum StringFormatEnum
        adClipString = 2
    End Enum

    Public Enum IsolationLevelEnum
        adXactUnspecified = -1
        adXactChaos = 16
        adXactReadUncommitted = 256
        adXactBrowse = 256
        adXactCursorStability = 4096
        adXactReadCommitted = 4096
        adXactRepeatableRead = 65536
        adXactSerializable = 1048576
        adXactIsolated = 1048576
    End Enum

End Namespace
