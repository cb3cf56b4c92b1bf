' Stand-in for PdfSharp (namespace PdfSharp): page sizes, orientation and the library's exception,
' as the code names them; the work is handed on to the served package PdfSharpCore.
Namespace Global.PdfSharp

    ''' <summary>Same names and values as the package's page sizes.</summary>
    Public Enum PageSize
        Undefined = 0
        A0 = 1
        A1 = 2
        A2 = 3
        A3 = 4
        A4 = 5
        A5 = 6
        RA0 = 7
        RA1 = 8
        RA2 = 9
        RA3 = 10
        RA4 = 11
        RA5 = 12
        B0 = 13
        B1 = 14
        B2 = 15
        B3 = 16
        B4 = 17
        B5 = 18
        A6 = 19
        Quarto = 100
        Foolscap = 101
        Executive = 102
        GovernmentLetter = 103
        Letter = 104
        Legal = 105
        Ledger = 106
        Tabloid = 107
        Post = 108
        Crown = 109
        LargePost = 110
        Demy = 111
        Medium = 112
        Royal = 113
        Elephant = 114
        DoubleDemy = 115
        QuadDemy = 116
        STMT = 117
        Folio = 120
        Statement = 121
        Size10x14 = 122
    End Enum

    Public Enum PageOrientation
        Portrait = 0
        Landscape = 1
    End Enum

    Public Class PdfSharpException
        Inherits Exception

        Public Sub New()
        End Sub

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

End Namespace
