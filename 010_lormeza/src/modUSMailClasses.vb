''' <summary>
''' The US mail classes as the sort options hold them (USSortOptions.MailClass), under the names
''' that the package label renderers compare with, and the state codes that decide the customs
''' and military blocks of a package label. The class numbers are those of the sort options
''' (100 First-Class Mail ... 111 USPS Ground Advantage).
''' </summary>
Module modUSMailClasses

    Public Enum MailClassES As Short
        First_Class = 100
        Standard_Mail = 101
        Periodicals = 102
        Bound_Printed_Matter = 103
        Priority_Mail = 106
        Priority_Mail_Express = 107
        SelectMail = 108
        GroundAdvantage = 111
        ' No class number of the sort options stands for international First-Class Mail.
        First_Class_Mail_International = -1
    End Enum

    Public Enum ShipmentOptions As Short
        FIRSTCLASS_MAIL = 100
        BOUND_PRINTED_MATTER = 103
        MEDIA_MAIL = 104
        LIBRARY_MAIL = 105
        PRIORITY_MAIL = 106
        PriorityMailExpress = 107
        PARCEL_POST = 108
        CriticalMail = 110
        GROUNDADVANTAGE = 111
        ' First-Class Package Service has no class number of its own in the sort options.
        FIRSTCLASS_PKG = -1
    End Enum

    ''' <summary>
    ''' True for the armed forces codes AA, AE and AP (APO/FPO/DPO addresses).
    ''' </summary>
    Public Function IsUSMilitaryMail(ByVal state As String) As Boolean
        Select Case UCase(Trim(state))
            Case "AA", "AE", "AP" : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' True where a package sent within the US mail needs a customs declaration: the military codes
    ''' and the freely associated states (FM, MH, PW).
    ''' </summary>
    Public Function IsUSInternationalDomestic(ByVal state As String) As Boolean
        If IsUSMilitaryMail(state) Then Return True
        Select Case UCase(Trim(state))
            Case "FM", "MH", "PW" : Return True
            Case Else : Return False
        End Select
    End Function

End Module
