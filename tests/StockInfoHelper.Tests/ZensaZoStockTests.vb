Imports Xunit

Public Class ZensaZoStockTests

   <Fact>
   Public Sub LongCodePrefixesTheExchange()
      Dim zz As New ZensaZoStock()
      Assert.Equal("sh600000", zz.LongCode("600000"))
      Assert.Equal("sz000001", zz.LongCode("000001"))
      ' The two-digit prefixes are checked before the one-digit ones.
      Assert.Equal("sh010107", zz.LongCode("010107"))
      Assert.Equal("sz184688", zz.LongCode("184688"))
      Assert.Null(zz.LongCode("300750"))
      Assert.Null(zz.LongCode(""))
   End Sub

End Class
