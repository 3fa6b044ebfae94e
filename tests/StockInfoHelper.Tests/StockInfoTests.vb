Imports System.Threading
Imports Xunit

Public Class StockInfoTests

   ''' <summary>
   ''' xUnit makes a new class instance for each test, so every test gets its own proxy and its own
   ''' event handlers.
   ''' </summary>
   Private ReadOnly service As New StockWS.StockInfo()

   Public Sub New()
      StandIn.Use()
   End Sub

   <Fact>
   Public Sub GetStockDataGivesTheFeedText()
      Dim text As String = service.GetStockData("sh600000,sz000001", "user", "machine", "sn")
      ' Each feed entry ends with vbLf, and RemoveEmptyEntries drops the empty piece after the
      ' last one, so the count equals the codes asked for.
      Dim lines() As String = text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
      Assert.Equal(2, lines.Length)
      Assert.StartsWith("var hq_str_sh600000=""浦发银行,10.00,10.00,10.50,", lines(0))
      Assert.EndsWith(",2026-12-15,15:00:00,00"";", lines(1))
   End Sub

   <Fact>
   Public Sub GetStockParsesEachQuoteEntry()
      Dim text As String = service.GetStockData("sh600000,sz000002,sh600036", "user", "machine", "sn")
      Dim stocks() As StockWS.Stock = service.getStock(text, "user", "machine", "sn")
      Assert.Equal(3, stocks.Length)
      ' The change is worked from price and previous close: (10.50 - 10.00) / 10.00 = 0.05 gives
      ' "5.00%", and the higher price gives "↑".
      Assert.Equal({"sh600000", "浦发银行", "10.50", "↑", "5.00%", "381000000", "10.46", "650"},
                   {stocks(0).strCode, stocks(0).strName, stocks(0).strPrice, stocks(0).strStatus, stocks(0).strScale, stocks(0).strCje, stocks(0).strBuyPrice5, stocks(0).strSellHand5})
      ' sz000002's price is 0, so the status is "--" and the scale is the not-traded marker rather
      ' than a percentage.
      Assert.Equal({"--", "停盘"}, {stocks(1).strStatus, stocks(1).strScale})
      Assert.Equal("sh600036", stocks(2).strCode)
   End Sub

   <Fact>
   Public Sub GetStockJobberParsesEachQuoteEntry()
      Dim text As String = service.GetStockData("sh600036,sh999999", "user", "machine", "sn")
      Dim jobbers() As StockWS.StockJobber = service.getStockJobber(text)
      Assert.Equal({"sh600036", "招商银行", "35.70", "↑", "2.00%", "420", "35.70"},
                   {jobbers(0).strCode, jobbers(0).strName, jobbers(0).strPrice, jobbers(0).strStatus, jobbers(0).strScale, jobbers(0).strBuyHand1, jobbers(0).strBuyPrice1})
      ' The unknown code gets an empty payload, so its entry lacks the 34 fields and comes back
      ' nil, which the proxy reads as Nothing.
      Assert.Null(jobbers(1))
   End Sub

   <Fact>
   Public Sub RegistrationChecksAreRefused()
      Assert.False(service.GetRegInfo("user", "machine", "sn"))
      Assert.False(service.BriratiaZensaZo("a", "b", "c", "d"))
   End Sub

   <Fact>
   Public Sub SetLogAnswersNothing()
      ' The SetLog response carries no result element, so the proxy returns Nothing.
      Assert.Null(service.SetLog("sh600000", "user", "machine", "sn"))
   End Sub

   <Fact>
   Public Sub AsyncCallRaisesItsCompletedEvent()
      Dim done As New ManualResetEventSlim()
      Dim result() As StockWS.Stock = Nothing
      ' The handler is attached before the async call starts, so the completed event can't fire
      ' unseen.
      AddHandler service.getStockCompleted, Sub(sender, e)
                                               result = e.Result
                                               done.Set()
                                            End Sub
      service.getStockAsync(service.GetStockData("sz000001", "user", "machine", "sn"), "user", "machine", "sn")
      ' The bounded wait makes a missing event fail with a message instead of hanging the run.
      Assert.True(done.Wait(TimeSpan.FromSeconds(30)), "no getStockCompleted")
      Assert.Equal({"sz000001", "↓", "-5.00%"}, {result(0).strCode, result(0).strStatus, result(0).strScale})
   End Sub

   <Fact>
   Public Sub BeginEndPairGivesTheResult()
      ' No callback and no state are given; EndGetStockData blocks until the reply arrives.
      Dim pending As IAsyncResult = service.BeginGetStockData("sh601398", "user", "machine", "sn", Nothing, Nothing)
      Assert.StartsWith("var hq_str_sh601398=""工商银行,", service.EndGetStockData(pending))
   End Sub

End Class
