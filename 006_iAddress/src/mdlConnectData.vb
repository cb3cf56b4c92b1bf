' Public fields hold program-wide state: a DBADO object, an ADODB Recordset and strings.
Imports ADODB
Module mdlConnectData

    Public sFile As String
    Public DBMDL As DBADO
    Public rsMDL As Recordset
    Public CorrectIncorrect As Short
    Public STable As String
    Public ScaleUnits As String
End Module
