' Checks that Encode64 and Decode64 turn a short text into its Base64 form and back.
Imports Xunit
Imports belrorix

Public Class Enc64Tests

    <Fact>
    Public Sub Encode64GivesTheStandardBase64OfTheTextAndDecode64ReadsItBack()
        Assert.Equal("TWE=", Enc64.Encode64("Ma"))
        Assert.Equal("Ma", Enc64.Decode64("TWE="))
    End Sub

End Class
