''' <summary>
''' The automation state that the linked message module (011 modGenericErrorVB6) reads as
''' typeAutomate.QuietMode. In lormeza it is the job's QUIETMODE word, which modXMLparser keeps in
''' modLabelGlobals.QuietMode.
''' </summary>
Friend NotInheritable Class typeAutomate
    Public Shared ReadOnly Property QuietMode As Boolean
        Get
            Return modLabelGlobals.QuietMode
        End Get
    End Property
End Class
