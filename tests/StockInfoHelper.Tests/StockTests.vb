Imports Xunit

Public Class StockTests

   Public Sub New()
      StandIn.Use()
   End Sub

   <Fact>
   Public Sub NewStockHoldsTheSingleQuote()
      Dim s As New Stock("sz000001")
      Assert.Equal({"sz000001", "平安银行", "11.40", "↓", "-5.00%", "11.36", "1100"}, {s.GetCode, s.GetName, s.GetPrice, s.GetStatus, s.GetScale, s.GetBuyPrice5, s.GetSellHand5})
      ' Cost price and count start at "0" on a new Stock.
      Assert.Equal({"0", "0"}, {s.GetCostPrice, s.GetCount})
   End Sub

   <Fact>
   Public Sub NewStockWithoutQuoteStaysBlank()
      ' With no quote, the text fields stay "", while cost price and count still read "0".
      Dim s As New Stock("")
      Assert.Equal({"", "", "", "0", "0"}, {s.GetCode, s.GetPrice, s.GetSellHand5, s.GetCostPrice, s.GetCount})
   End Sub

   <Fact>
   Public Sub NewStockJobberHoldsTheSingleQuote()
      Dim j As New StockJobber("sh600036", "user", "machine", "sn")
      Assert.Equal({"sh600036", "招商银行", "35.70", "↑", "2.00%", "35.66", "140"}, {j.GetCode, j.GetName, j.GetPrice, j.GetStatus, j.GetScale, j.GetBuyPrice5, j.GetSellHand5})
   End Sub

   <Fact>
   Public Sub NewStockJobberWithoutQuoteStaysBlank()
      ' An empty code leaves the jobber's fields as "" rather than throwing.
      Dim j As New StockJobber("", "user", "machine", "sn")
      Assert.Equal({"", "", ""}, {j.GetCode, j.GetPrice, j.GetSellHand5})
   End Sub

End Class
