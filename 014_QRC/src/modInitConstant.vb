''' <summary>
''' Groups language code constants as Short values, reachable anywhere in the assembly.
''' </summary>
Friend Module modInitConstant
    'Language constant
    Public Const ENGLISH As Short = 1
    Public Const FRENCH As Short = 2
    Public Const TOENGLISH As Short = 4
End Module
