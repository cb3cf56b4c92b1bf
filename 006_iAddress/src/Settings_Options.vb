''' <summary>
''' Holds two string settings in a serializable object, each property storing and returning its own
''' backing field.
''' </summary>
<Serializable()> _
Public Class Settings_Options

    ''' <summary>
    ''' Starts as empty text, so an unset setting reads as "" rather than Nothing.
    ''' </summary>
    Private _OELlineSetting As String = ""
    Public Property OELlineSetting() As String
        Get
            Return _OELlineSetting
        End Get
        Set(ByVal value As String)
            _OELlineSetting = value
        End Set
    End Property

    Private _AUTOprefixAdded As String = ""
    Public Property AUTOprefixAdded() As String
        Get
            Return _AUTOprefixAdded
        End Get
        Set(ByVal value As String)
            _AUTOprefixAdded = value
        End Set
    End Property

End Class
