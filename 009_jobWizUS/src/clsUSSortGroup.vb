''' <summary>
''' The codes of a US sort group as the sort wizard compares them: the mail class numbers that
''' USSortOptions.MailClass holds (100 First-Class Mail, 101 Marketing Mail, 102 Periodicals,
''' 103 Bound Printed Matter) and the positions of the groupings in USSortOptions.Groups.
''' </summary>
Public Class clsUSSortGroup

    Public Class MailClass
        Public Const FirstClass As Short = 100
        Public Const Marketing As Short = 101
        Public Const Periodicals As Short = 102
        Public Const BoundPrintedMatter As Short = 103

        ''' <summary>
        ''' The mail class that a parcel service code (GetParcelServiceCodeMailClass) or a
        ''' letter/flat service code (GetLetterFlatServiceCodeMailClass) stands for. Returns have
        ''' no class number of their own in the sort options.
        ''' </summary>
        Public Enum Generic As Short
            eParcel_Goods = FirstClass
            eParcel_Spree = Marketing
            eParcel_Parcels = Periodicals
            eParcel_Media = BoundPrintedMatter
            eParcel_Returns = -1
        End Enum
    End Class

    ''' <summary>
    ''' Indexes of USSortOptions.Groups: 0 the bundle, 1 the one-foot tray, 2 the two-foot tray.
    ''' </summary>
    Public Enum Group As Short
        Bundle = 0
        T1 = 1
        T2 = 2
    End Enum
End Class
