''' <summary>
''' Defines plain data shapes for the address web service's JSON. One shape is an address result
''' carrying parsed street parts, validity and status text, email, phone, ncoa and coordinate
''' fields, plus an array of suggested alternatives. Separate shapes hold each suggestion and an
''' error reply with status, error and message. The classes hold no logic; a name-based serializer
''' fills them by property name, so renaming a property changes the JSON key it maps to.
''' </summary>
<Serializable>
Public Class JSONWSOutAddress
    Public Property id As String
    Public Property add1 As String
    Public Property add2 As String
    Public Property city As String
    Public Property provState As String
    Public Property postalZip As String
    Public Property country As String

    Public Property firmname As String
    Public Property urbanization As String
    Public Property valid As String
    Public Property iAddStatus As String
    Public Property streetName As String
    Public Property streetType As String
    Public Property streetDir As String
    Public Property streetNumber As String
    Public Property suiteID As String
    Public Property suiteKey As String
    Public Property boxID As String
    Public Property delInstAreaName As String
    Public Property delInstType As String
    Public Property delInstQualifier As String
    Public Property rrNo As String
    Public Property rrType As String

    Public Property eInfo As String
    Public Property correct As String
    Public Property correctText As String

    Public Property email As String
    Public Property emailStatus As String
    ''' <summary>
    ''' Only this and phoneIsValid are Boolean; a missing key leaves them False rather than Nothing,
    ''' so a missing value cannot be told from a false one.
    ''' </summary>
    Public Property emailIsDisposableOrTemporary As Boolean
    Public Property emailRisk As String

    Public Property phoneStatus As String
    Public Property phoneInternational As String
    Public Property phoneNational As String

    Public Property phoneIsValid As Boolean
    Public Property phoneNumberType As String
    Public Property phoneCarrierInformation As String

    Public Property ncoa As String
    ''' <summary>
    ''' Coordinates are kept as strings, so callers must parse them and handle empty or Nothing
    ''' values.
    ''' </summary>
    Public Property latitude As String
    Public Property longitude As String

    ''' <summary>
    ''' Nothing when the reply has no list; entries use the smaller suggestion shape, which has no
    ''' list of its own, so nesting stops at one level.
    ''' </summary>
    Public Property list As JSONWSOutSuggest()
End Class

<Serializable>
Public Class JSONHWSErrorReturn
    Public Property status() As String
    ''' <summary>
    ''' The brackets are needed because Error is a Visual Basic keyword; the property name is still
    ''' error.
    ''' </summary>
    Public Property [error]() As String
    Public Property message() As String

    ''' <summary>
    ''' This explicit parameterless constructor keeps the class creatable by serializers that build
    ''' an empty object before filling it.
    ''' </summary>
    Public Sub New()
    End Sub
End Class

''' <summary>
''' Repeats the address and parsed street fields of JSONWSOutAddress but none of its validity,
''' status, email, phone, ncoa or coordinate fields.
''' </summary>
<Serializable>
Public Class JSONWSOutSuggest
    Public Property id As String
    Public Property add1 As String
    Public Property add2 As String
    Public Property city As String
    Public Property provState As String
    Public Property postalZip As String
    Public Property country As String

    Public Property firmname As String
    Public Property urbanization As String
    Public Property streetName As String
    Public Property streetType As String
    Public Property streetDir As String
    Public Property streetNumber As String
    Public Property suiteID As String
    Public Property suiteKey As String
    Public Property boxID As String
    Public Property delInstAreaName As String
    Public Property delInstType As String
    Public Property delInstQualifier As String
    Public Property rrNo As String
    Public Property rrType As String
    End Class
