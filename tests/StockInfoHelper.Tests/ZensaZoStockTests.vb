Imports Xunit

Public Class ZensaZoStockTests

   Private ReadOnly zz As New ZensaZoStock()

   Public Sub New()
      StandIn.Use()
   End Sub

   <Fact>
   Public Sub LongCodePrefixesTheExchange()
      Assert.Equal("sh600000", zz.LongCode("600000"))
      Assert.Equal("sz000001", zz.LongCode("000001"))
      ' The two-digit prefixes are checked before the one-digit ones.
      Assert.Equal("sh010107", zz.LongCode("010107"))
      Assert.Equal("sz184688", zz.LongCode("184688"))
      ' A code matching none of the prefixes gives Nothing, as does the empty code.
      Assert.Null(zz.LongCode("300750"))
      Assert.Null(zz.LongCode(""))
   End Sub

   <Fact>
   Public Sub GetStockReadsEachFieldFromItsPlace()
      Dim stocks() As Stock = zz.GetStock("sh600000,sz000001")
      Assert.Equal(2, stocks.Length)
      Dim s As Stock = stocks(0)
      Assert.Equal({"sh600000", "浦发银行", "10.50", "2026-12-15", "15:00:00"}, {s.GetCode, s.GetName, s.GetPrice, s.GetDate, s.GetTime})
      ' Open, previous close, high, low, volume and turnover each come from their own field of the
      ' feed entry, so a shifted index shows up here.
      Assert.Equal({"10.00", "10.00", "10.60", "9.95", "36000000", "381000000"}, {s.GetToday, s.GetYestoday, s.GetHigh, s.GetLow, s.GetCjl, s.GetCje})
      Assert.Equal({"10.50", "1260", "10.51", "1000"}, {s.GetBuyPrice1, s.GetBuyHand1, s.GetSellPrice1, s.GetSellHand1})
      ' Level 5 is the last of the five bid and ask levels, so it checks the far end of the book.
      Assert.Equal({"10.46", "600", "10.55", "650"}, {s.GetBuyPrice5, s.GetBuyHand5, s.GetSellPrice5, s.GetSellHand5})
      Assert.Equal("平安银行", stocks(1).GetName)
   End Sub

   <Fact>
   Public Sub GetStockWorksOutStatusAndChange()
      Dim stocks() As Stock = zz.GetStock("sh600000,sz000001,sh601398,sz000002,sh999999")
      Assert.Equal({"↑", "5.00%"}, {stocks(0).GetStatus, stocks(0).GetScale})
      Assert.Equal({"↓", "-5.00%"}, {stocks(1).GetStatus, stocks(1).GetScale})
      ' A price equal to the previous close gives "--" and "0.00%" before any arithmetic is done.
      Assert.Equal({"--", "0.00%"}, {stocks(2).GetStatus, stocks(2).GetScale})
      Assert.Equal({"--", "停盘"}, {stocks(3).GetStatus, stocks(3).GetScale})
      ' The unknown code's entry is Nothing but keeps its place in the array, so later indexes
      ' still line up with the codes given.
      Assert.Null(stocks(4))
      ' An empty list of codes gives Nothing rather than an empty array.
      Assert.Null(zz.GetStock(""))
   End Sub

   <Fact>
   Public Sub GetStockJobberFillsEachQuoteEntry()
      Dim jobbers() As StockJobber = zz.GetStockJobber("sh600036,sh600000,sh999999")
      Assert.Equal({"sh600036", "招商银行", "35.70", "↑", "2.00%"}, {jobbers(0).GetCode, jobbers(0).GetName, jobbers(0).GetPrice, jobbers(0).GetStatus, jobbers(0).GetScale})
      Assert.Equal({"35.70", "420", "140", "2026-12-15"}, {jobbers(0).GetBuyPrice1, jobbers(0).GetBuyHand1, jobbers(0).GetSellHand5, jobbers(0).GetDate})
      Assert.Equal("sh600000", jobbers(1).GetCode)
      Assert.Null(jobbers(2))
   End Sub

   <Fact>
   Public Sub GetStockTopListsRowsInTheServersOrder()
      Dim top() As Stock = zz.GetStockTop("amp")
      ' Rows keep the server's order: for "amp", highest (high - low) / previous close first, and
      ' GetScale carries the server's value column, e.g. "6.67%" for the first row.
      Assert.Equal({"sz000001", "sh600000", "sh600036", "sh601398", "sz000002"}, top.Select(Function(s) s.GetCode))
      Assert.Equal({"平安银行", "6.67%", "11.40"}, {top(0).GetName, top(0).GetScale, top(0).GetPrice})
      Assert.Null(zz.GetStockTop(""))
      ' The server answers 404 for a type it doesn't know, and GetStockTop then gives Nothing, as
      ' it does for "".
      Assert.Null(zz.GetStockTop("unknown"))
   End Sub

   <Fact>
   Public Sub MoreThanTwoFetchesInOneProcessAllAnswer()
      ' Five fetches run one after another from one new instance on a pool thread, and each must
      ' answer.
      Dim fetches As Task(Of Boolean) = Task.Run(
         Function()
            Dim fetcher As New ZensaZoStock()
            Return fetcher.GetStock("sh600000") IsNot Nothing AndAlso fetcher.GetStock("sz000001") IsNot Nothing _
               AndAlso fetcher.GetStockJobber("sh600036") IsNot Nothing AndAlso fetcher.GetStockTop("turn") IsNot Nothing _
               AndAlso fetcher.GetStockTop("amount") IsNot Nothing
         End Function)
      ' A fetch that stalls fails after 30 seconds instead of blocking the run.
      Assert.True(fetches.Wait(TimeSpan.FromSeconds(30)), "a fetch did not answer")
      Assert.True(fetches.Result)
   End Sub

End Class
