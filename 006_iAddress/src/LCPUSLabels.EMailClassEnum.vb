' LCPUSLabels: the mail classes as modUSSortComponentStart names them when it picks the container
' codes. The values are USSortOptions.MailClass codes: 100 First-Class, 101 Marketing (standard),
' 102 Periodicals, 103 package services (parcels).
Partial Class LCPUSLabels
    Public Enum EMailClassEnum As Short
        USA_FIRST_CLASS_MAIL = 100
        USA_STANDARD_MAIL = 101
        USA_PERIODICAL_MAIL = 102
        USA_PARCELS = 103
    End Enum
End Class
