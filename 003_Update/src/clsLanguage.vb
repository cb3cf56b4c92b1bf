Namespace Update
''' <summary>
''' The updater's language: making one loads the translation table (modInternationalization), so
''' that Lt gives the updater's messages in the language chosen in iAddress.
''' </summary>
Public Class clsLanguage

    Public Sub New()
        InitInternationalization()
    End Sub

End Class
End Namespace
