''' <summary>
''' The US wizard's part of JobInformation (the class itself is linked from 008_jobWiz): the open work
''' database and its address table, which modUtilityDB, modGuessCode and modUSSortSpecifics read and
''' write through impfile.
''' </summary>
Partial Public Class JobInformation
    Public dbTemp As DBADO
    Public rstemp As ADODB.Recordset
    Public currentCount As Long
End Class
