' Checks the IMb service type identifier for full-service letters and flats, and that customs
' texts holding XML special characters survive a write and read.
Imports Xunit
Imports belrorix

Public Class USMailPieceTests

    <Fact>
    Public Sub FullServiceLettersAndFlatsGetTheFullServiceTypeIdentifier()
        ' Piece types are stored in upper case, as the sort options form leaves them.
        Dim s As New USSortOptions With {.MailClass = 101, .PieceType = "LETTER"}
        Dim e As New EFileOptions With {.SEG_FullService = "F"}
        ' Mail class 101, LETTER, rate 5B gives 261; class 102, FLAT, rate CR gives 264.
        Assert.Equal("261", modIMB.GetIMBServiceTypeIdentifier(s, e, "5B"))
        s.MailClass = 102 : s.PieceType = "FLAT"
        Assert.Equal("264", modIMB.GetIMBServiceTypeIdentifier(s, e, "CR"))
    End Sub

    <Fact>
    Public Sub ACustomsDescriptionWithAnAngleBracketLoadsBack()
        Dim written As New ParcelContent With {.CustomsDescription = "Toys <3 lb", .CustomsCategoryArticle = "A&B"}
        Dim read As New ParcelContent
        ' The same "0" argument goes to ToXml and fromXml; the load must report True and give back
        ' both texts with their < and & unchanged.
        Assert.True(read.fromXml(written.ToXml("0"), "0"))
        Assert.Equal("Toys <3 lb", read.CustomsDescription)
        Assert.Equal("A&B", read.CustomsCategoryArticle)
    End Sub

End Class
