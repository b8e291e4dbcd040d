Imports RenleTro
Imports Xunit

''' <summary>The GTIN rules that item scans rely on: check digit, lengths, GTIN-14 form, UPC-E expansion.</summary>
Public Class GtinTests

    ''' <summary>
    ''' Check digits pass for the lengths 8, 8, 12 and 14.
    ''' </summary>
    <Theory>
    <InlineData("96385074")>
    <InlineData("04252614")>
    <InlineData("036000291452")>
    <InlineData("10012345678902")>
    Public Sub ValidGtinsOfEveryLengthPass(text As String)
        Assert.True(GS1.GTIN.IsValidGtin(text))
    End Sub

    ''' <summary>
    ''' Refused: Nothing, a bad check digit at 12 and at 8 digits, 9 digits, and a letter.
    ''' </summary>
    <Theory>
    <InlineData(Nothing)>
    <InlineData("036000291453")>
    <InlineData("07654329")>
    <InlineData("036000291")>
    <InlineData("03600029145A")>
    Public Sub WrongCheckDigitLengthOrCharactersFail(text As String)
        Assert.False(GS1.GTIN.IsValidGtin(text))
    End Sub

    ''' <summary>
    ''' Eight digits starting with 0 are expanded as UPC-E; for example, 01234505 ends in 0, so its
    ''' manufacturer part becomes 12000 and its item part 00345, giving 012000003455 padded to 14.
    ''' 96385074 is padded as EAN-8.
    ''' </summary>
    <Theory>
    <InlineData("96385074", "00000096385074")>
    <InlineData("036000291452", "00036000291452")>
    <InlineData("01234505", "00012000003455")>
    <InlineData("01234531", "00012300000451")>
    <InlineData("01234446", "00012340000046")>
    <InlineData("01234572", "00012345000072")>
    Public Sub Gtin14FormIsZeroPaddedAndUpcEIsExpanded(text As String, gtin14 As String)
        Assert.Equal(gtin14, New GS1.GTIN(text, GS1.GTIN.enumGS1IdentifierType.GTIN14).Data)
    End Sub

    <Fact>
    Public Sub OneProductScannedAsUpcAUpcEEan13AndRss14GivesOneKey()
        ' The RSS-14 scan reaches GTIN as the 14 digits after its "01".
        For Each scan As String In {"042100005264", "04252614", "0042100005264", "0100042100005264".Substring(2, 14)}
            Assert.True(GS1.GTIN.IsValidGtin(scan), scan)
            Assert.Equal("00042100005264", New GS1.GTIN(scan, GS1.GTIN.enumGS1IdentifierType.GTIN14).Data)
        Next
        ' A wrong check digit throws from the constructor.
        Assert.Throws(Of ArgumentException)(Function() New GS1.GTIN("042100005265", GS1.GTIN.enumGS1IdentifierType.GTIN14))
    End Sub

End Class
