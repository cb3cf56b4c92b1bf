Module modUSSortErrorConstants

    'US Sort Return Codes

    'If the return code is SUCESS, then everything went OK.  Otherwise the information in the Errorstring might be useful
    'If the return value is FAILED... then the error string will tell you the error
    'Otherwise the return code will be the list control choice
    Public Const USSORTSUCCESS As Short = 0

    Public Const FAILED_USSORT_GENERIC As Short = -1
    Public Const FAILED_IN_STARTUSSORTWITHOPTIONS As Short = -2
    Public Const FAILEDTOENTEROCX As Short = -9999


End Module
