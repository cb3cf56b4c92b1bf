''' <summary>
''' Defines serializable data shapes for an address web-service request. A task carries Boolean
''' switches for correction, email validation and phone validation, a correction-options object
''' holding a lowerCase text setting, and an array of address records. Each address record holds an
''' id plus address, name, company, email and phone text. Every class has an empty parameterless
''' constructor, so instances are created first and then filled property by property.
''' </summary>
<Serializable()> Public Class JSONWSINTCorrectionOptions

    Public Sub New()
    End Sub

    Public Property lowerCase As String

End Class


<Serializable()> Public Class JSONWSTask
    Public Sub New()
    End Sub
    Public Property int_correction As Boolean
    Public Property int_correction_options As JSONWSINTCorrectionOptions
    Public Property email_validation As Boolean
    Public Property phone_validation As Boolean
    Public Property list As JSONWSAddress()

End Class

<Serializable()> Public Class JSONWSAddress

    Public Sub New()
    End Sub

#Region "Properties"
    Public Property id As String
    Public Property add1 As String
    Public Property add2 As String
    Public Property city As String
    Public Property provState As String
    Public Property postalZip As String
    Public Property country As String
    Public Property firmname As String
    Public Property urbanization As String
    Public Property firstName As String
    Public Property lastName As String
    Public Property companyName As String
    Public Property email As String
    Public Property phone As String
#End Region

End Class
