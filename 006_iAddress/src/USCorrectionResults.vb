''' <summary>
''' Holds one set of result tallies as fourteen Integer counters plus two anchor strings
''' (StrAnchorDataStart and StrAnchorDataEnd), each exposed through a plain get/set property with no
''' checks. The constructor calls Clear, so a new instance and a reset instance give the same
''' counter values. Clear zeroes only the counters, so the anchor strings outlive a reset. Callers
''' fill the object by assigning or incrementing the properties, for example Zip4Count += 1, which
''' reads the property and then writes it back.
''' </summary>
Public Class USCorrectionResults

    Public Sub New()
        ' Construction goes through the same reset path that callers use, so adding a counter to
        ' Clear is enough to start it at zero in new instances as well.
        Me.Clear()
    End Sub

#Region " Properties "
#Region " StrAnchorDataStart "

    ''' <summary>
    ''' This initializer runs before the constructor body. Clear never assigns the anchor strings,
    ''' so this is the only place that gives them a starting value, and any value set later survives
    ''' every Clear call.
    ''' </summary>
    Private _StrAnchorDataStart As String = String.Empty
    Public Property StrAnchorDataStart() As String
        Get
            Return _StrAnchorDataStart
        End Get
        Set(ByVal value As String)
            _StrAnchorDataStart = value
        End Set
    End Property

#End Region
#Region " StrAnchorDataEnd "

    ''' <summary>
    ''' Like the start anchor, this string is set to String.Empty only here and keeps its value when
    ''' the object is reset.
    ''' </summary>
    Private _StrAnchorDataEnd As String = String.Empty
    Public Property StrAnchorDataEnd() As String
        Get
            Return _StrAnchorDataEnd
        End Get
        Set(ByVal value As String)
            _StrAnchorDataEnd = value
        End Set
    End Property

#End Region
#Region " Zip4Count "

    ''' <summary>
    ''' Like every counter below, the setter stores any Integer it gets, so negative or decremented
    ''' values are kept as given. An increment from Integer.MaxValue raises an overflow error under
    ''' the default checked arithmetic.
    ''' </summary>
    Private _Zip4Count As Integer
    Public Property Zip4Count() As Integer
        Get
            Return _Zip4Count
        End Get
        Set(ByVal value As Integer)
            _Zip4Count = value
        End Set
    End Property

#End Region
#Region " ELotCount "

    Private _ELotCount As Integer
    Public Property ELotCount() As Integer
        Get
            Return _ELotCount
        End Get
        Set(ByVal value As Integer)
            _ELotCount = value
        End Set
    End Property

#End Region
#Region " FiveDigitZipCount "

    Private _FiveDigitZipCount As Integer
    Public Property FiveDigitZipCount() As Integer
        Get
            Return _FiveDigitZipCount
        End Get
        Set(ByVal value As Integer)
            _FiveDigitZipCount = value
        End Set
    End Property

#End Region

#Region " CRRTCount "

    Private _CRRTCount As Integer
    Public Property CRRTCount() As Integer
        Get
            Return _CRRTCount
        End Get
        Set(ByVal value As Integer)
            _CRRTCount = value
        End Set
    End Property

#End Region
#Region " HighriseDefaultCount "

    Private _HighriseDefaultCount As Integer
    Public Property HighriseDefaultCount() As Integer
        Get
            Return _HighriseDefaultCount
        End Get
        Set(ByVal value As Integer)
            _HighriseDefaultCount = value
        End Set
    End Property

#End Region
#Region " HighriseExactCount "

    Private _HighriseExactCount As Integer
    Public Property HighriseExactCount() As Integer
        Get
            Return _HighriseExactCount
        End Get
        Set(ByVal value As Integer)
            _HighriseExactCount = value
        End Set
    End Property

#End Region
#Region " RuralDefaultCount "

    Private _RuralDefaultCount As Integer
    Public Property RuralDefaultCount() As Integer
        Get
            Return _RuralDefaultCount
        End Get
        Set(ByVal value As Integer)
            _RuralDefaultCount = value
        End Set
    End Property

#End Region
#Region " RuralExactCount "

    Private _RuralExactCount As Integer
    Public Property RuralExactCount() As Integer
        Get
            Return _RuralExactCount
        End Get
        Set(ByVal value As Integer)
            _RuralExactCount = value
        End Set
    End Property

#End Region
#Region " LacsCount "

    Private _LacsCount As Integer
    Public Property LacsCount() As Integer
        Get
            Return _LacsCount
        End Get
        Set(ByVal value As Integer)
            _LacsCount = value
        End Set
    End Property

#End Region
#Region " EwsRejectCount "

    Private _EwsRejectCount As Integer
    Public Property EwsRejectCount() As Integer
        Get
            Return _EwsRejectCount
        End Get
        Set(ByVal value As Integer)
            _EwsRejectCount = value
        End Set
    End Property

#End Region
#Region " SuiteCount "

    Private _SuiteCount As Integer
    Public Property SuiteCount() As Integer
        Get
            Return _SuiteCount
        End Get
        Set(ByVal value As Integer)
            _SuiteCount = value
        End Set
    End Property

#End Region
#Region " DPBC "

    ''' <summary>
    ''' The region is labelled DPBC, but the property and the line in Clear use the name DPBCCount.
    ''' </summary>
    Private _DPBCCount As Integer
    Public Property DPBCCount() As Integer
        Get
            Return _DPBCCount
        End Get
        Set(ByVal value As Integer)
            _DPBCCount = value
        End Set
    End Property

#End Region
#Region " RDICount "

    Private _RDICount As Integer
    Public Property RDICount() As Integer
        Get
            Return _RDICount
        End Get
        Set(ByVal value As Integer)
            _RDICount = value
        End Set
    End Property

#End Region
#Region " DpvCount "

    Private _DpvCount As Integer
    Public Property DpvCount() As Integer
        Get
            Return _DpvCount
        End Get
        Set(ByVal value As Integer)
            _DpvCount = value
        End Set
    End Property

#End Region
#End Region

    ''' <summary>
    ''' Sets each of the fourteen counters back to zero so one instance can be reused for a new run.
    ''' StrAnchorDataStart and StrAnchorDataEnd are left as they are. A counter added to the class
    ''' must also be zeroed here, or it carries its old total across a reset.
    ''' </summary>
    Public Sub Clear()
        Me.Zip4Count = 0
        Me.ELotCount = 0
        Me.FiveDigitZipCount = 0
        Me.CRRTCount = 0
        Me.HighriseDefaultCount = 0
        Me.HighriseExactCount = 0
        Me.RuralDefaultCount = 0
        Me.RuralExactCount = 0
        Me.LacsCount = 0
        Me.EwsRejectCount = 0
        Me.SuiteCount = 0
        Me.DPBCCount = 0
        Me.RDICount = 0
        Me.DpvCount = 0
    End Sub
End Class
