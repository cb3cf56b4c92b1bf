' Provides the translation hook: lt returns its argument unchanged, so all text appears in
' English, and initInternationalization does nothing.
Namespace ussort
Module ussort_modInternationalization

        Public Const ENGLISH As Short = 1
        Public Const FRENCH As Short = 2
        Public Const SPANISH As Short = 3
        Public Const TOENGLISH As Short = 4

        Public Sub initInternationalization()

        End Sub

        Public Function lt(ByRef englishString As String) As String
            Return englishString
        End Function
    


End Module
End Namespace
