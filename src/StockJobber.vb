' Holds one stock quote as plain text, with the same quote and five-level buy and sell fields as
' Stock but no cost price or held count. Values are stored as given, with no parsing or checks, so
' callers must convert any numbers themselves. The parameterless constructor sets every field to
' "". The four-argument constructor asks ZensaZoStock.GetStockJobber for the code and copies the
' single returned StockJobber, or otherwise blanks every field. Each field is reached only through
' its own Get and Set pair.
Option Explicit On

Public Class StockJobber
#Region " Field "
   ''' <summary>
   ''' Same quote fields as in Stock, one per Get/Set pair. All of them default to "", and none
   ''' defaults to "0".
   ''' </summary>
   Private strCode As String        '股票代码
   Private strName As String        '股票名称
   Private strDate As String        '日期
   Private strTime As String        '时间
   Private strPrice As String        '价格
   ''' <summary>
   ''' Stored as supplied; no code in this class reads or interprets it.
   ''' </summary>
   Private strStatus As String        '状态？
   Private strScale As String        '涨幅
   Private strCjl As String        '成交量
   Private strCje As String        '成交额
   Private strLow As String        '最低
   Private strHigh As String        '最高
   Private strToday As String        '今日开盘价
   Private strYestoday As String        '昨日收盘价
   Private strBuy As String        '买入价格
   Private strSell As String        '售出价格

   ''' <summary>
   ''' Levels 1 to 5 on each side, each a price field paired with the hand-count field of the same
   ''' number.
   ''' </summary>
   Private strBuyPrice1 As String        '委买价格1
   Private strBuyHand1 As String        '委买手数1
   Private strBuyPrice2 As String        '委买价格2
   Private strBuyHand2 As String        '委买手数2
   Private strBuyPrice3 As String        '委买价格3
   Private strBuyHand3 As String        '委买手数3
   Private strBuyPrice4 As String        '委买价格4
   Private strBuyHand4 As String        '委买手数4

   Private strBuyPrice5 As String        '委买价格5
   Private strBuyHand5 As String        '委买手数5
   Private strSellPrice1 As String        '委卖价格1
   Private strSellHand1 As String        '委卖手数1
   Private strSellPrice2 As String        '委卖价格2
   Private strSellHand2 As String        '委卖手数2
   Private strSellPrice3 As String        '委卖价格3
   Private strSellHand3 As String        '委卖手数3
   Private strSellPrice4 As String        '委卖价格4
   Private strSellHand4 As String        '委卖手数4
   Private strSellPrice5 As String        '委卖价格5
   Private strSellHand5 As String        '委卖手数5

   ''' <summary>
   ''' Blanks every field. The Else branch of the other constructor repeats this list, so a new
   ''' field needs adding in both places.
   ''' </summary>
   Public Sub New()
      SetCode("")
      SetName("")
      SetDate("")
      SetTime("")
      SetPrice("")
      SetStatus("")
      SetScale("")
      SetCjl("")
      SetCje("")
      SetLow("")
      SetHigh("")
      SetToday("")
      SetYestoday("")
      SetBuy("")
      SetSell("")
      SetBuyPrice1("")
      SetBuyHand1("")
      SetBuyPrice2("")
      SetBuyHand2("")
      SetBuyPrice3("")
      SetBuyHand3("")
      SetBuyPrice4("")
      SetBuyHand4("")
      SetBuyPrice5("")
      SetBuyHand5("")
      SetSellPrice1("")
      SetSellHand1("")
      SetSellPrice2("")
      SetSellHand2("")
      SetSellPrice3("")
      SetSellHand3("")
      SetSellPrice4("")
      SetSellHand4("")
      SetSellPrice5("")
      SetSellHand5("")

   End Sub

   ''' <summary>
   ''' Fetches the quote for code through GetStockJobber and copies the single result field by
   ''' field. When the lookup gives no single quote, every field is left blank. Unlike Stock, this
   ''' constructor has no Try. Any exception from creating ZensaZoStock, from the lookup or from the
   ''' copy reaches the caller, and no object is produced.
   ''' </summary>
   Public Sub New(ByVal code As String, ByVal user As String, ByVal machine As String, ByVal sn As String)
      ' A local instance created on every call and not kept, so each construction uses a fresh
      ' ZensaZoStock.
      Dim as_stock As New ZensaZoStock
      Dim stock As StockJobber()
      ' GetStockJobber returns an array of StockJobber, separate from the Stock array that
      ' GetStock gives to Stock's constructor.
      stock = as_stock.GetStockJobber(code)
      ' A Nothing or empty array takes the Else branch. Several entries are not narrowed to the
      ' first; they take the Else branch too.
      If Not (stock Is Nothing) AndAlso stock.Length = 1 AndAlso Not (stock(0) Is Nothing) Then
         ' Values are copied through the source's getters into this object's setters, so the new
         ' object holds the same strings but no reference to stock(0).
         SetCode(stock(0).GetCode)
         SetName(stock(0).GetName)
         SetDate(stock(0).GetDate)
         SetTime(stock(0).GetTime)
         SetPrice(stock(0).GetPrice)
         SetStatus(stock(0).GetStatus)
         SetScale(stock(0).GetScale)
         SetCjl(stock(0).GetCjl)
         SetCje(stock(0).GetCje)
         SetLow(stock(0).GetLow)
         SetHigh(stock(0).GetHigh)
         SetToday(stock(0).GetToday)
         SetYestoday(stock(0).GetYestoday)
         SetBuy(stock(0).GetBuy)
         SetSell(stock(0).GetSell)
         SetBuyPrice1(stock(0).GetBuyPrice1)
         SetBuyHand1(stock(0).GetBuyHand1)
         SetBuyPrice2(stock(0).GetBuyPrice2)
         SetBuyHand2(stock(0).GetBuyHand2)
         SetBuyPrice3(stock(0).GetBuyPrice3)
         SetBuyHand3(stock(0).GetBuyHand3)
         SetBuyPrice4(stock(0).GetBuyPrice4)
         SetBuyHand4(stock(0).GetBuyHand4)
         SetBuyPrice5(stock(0).GetBuyPrice5)
         SetBuyHand5(stock(0).GetBuyHand5)
         SetSellPrice1(stock(0).GetSellPrice1)
         SetSellHand1(stock(0).GetSellHand1)
         SetSellPrice2(stock(0).GetSellPrice2)
         SetSellHand2(stock(0).GetSellHand2)
         SetSellPrice3(stock(0).GetSellPrice3)
         SetSellHand3(stock(0).GetSellHand3)
         SetSellPrice4(stock(0).GetSellPrice4)
         SetSellHand4(stock(0).GetSellHand4)
         SetSellPrice5(stock(0).GetSellPrice5)
         ' This is the last copied field. StockJobber has no holding fields, so the copy ends with
         ' the sell levels.
         SetSellHand5(stock(0).GetSellHand5)
      Else
         ' Reached with no entries, several entries, or one entry that is Nothing.
         SetCode("")
         SetName("")
         SetDate("")
         SetTime("")
         SetPrice("")
         SetStatus("")
         SetScale("")
         SetCjl("")
         SetCje("")
         SetLow("")
         SetHigh("")
         SetToday("")
         SetYestoday("")
         SetBuy("")
         SetSell("")
         SetBuyPrice1("")
         SetBuyHand1("")
         SetBuyPrice2("")
         SetBuyHand2("")
         SetBuyPrice3("")
         SetBuyHand3("")
         SetBuyPrice4("")
         SetBuyHand4("")
         SetBuyPrice5("")
         SetBuyHand5("")
         SetSellPrice1("")
         SetSellHand1("")
         SetSellPrice2("")
         SetSellHand2("")
         SetSellPrice3("")
         SetSellHand3("")
         SetSellPrice4("")
         SetSellHand4("")
         SetSellPrice5("")
         SetSellHand5("")

      End If

   End Sub

   ''' <summary>
   ''' Each setter stores its argument as given, Nothing included, without trimming or conversion.
   ''' </summary>
   Public Sub SetCode(ByVal code As String)
      strCode = code
   End Sub

   ''' <summary>
   ''' Returns "" after New() or an unsuccessful lookup; otherwise it returns the last value set.
   ''' </summary>
   Public Function GetCode() As String
      Return strCode
   End Function

   Public Sub SetName(ByVal name As String)
      strName = name
   End Sub

   Public Function GetName() As String
      Return strName
   End Function

   Public Sub SetDate(ByVal idate As String)
      strDate = idate
   End Sub

   Public Function GetDate() As String
      Return strDate
   End Function

   Public Sub SetTime(ByVal time As String)
      strTime = time
   End Sub

   Public Function GetTime() As String
      Return strTime
   End Function

   ''' <summary>
   ''' Price stays text, so both "" and any numeric text pass through unchanged. Callers must parse
   ''' it before comparing prices.
   ''' </summary>
   Public Sub SetPrice(ByVal price As String)
      strPrice = price
   End Sub

   Public Function GetPrice() As String
      Return strPrice
   End Function

   Public Sub SetStatus(ByVal status As String)
      strStatus = status
   End Sub

   Public Function GetStatus() As String
      Return strStatus
   End Function

   ''' <summary>
   ''' Scale is stored as supplied and is not derived from Price and Yestoday, so the three can
   ''' disagree when set separately.
   ''' </summary>
   Public Sub SetScale(ByVal scale As String)
      strScale = scale
   End Sub

   Public Function GetScale() As String
      Return strScale
   End Function

   Public Sub SetCjl(ByVal cjl As String)
      strCjl = cjl
   End Sub

   Public Function GetCjl() As String
      Return strCjl
   End Function

   Public Sub SetCje(ByVal cje As String)
      strCje = cje
   End Sub

   Public Function GetCje() As String
      Return strCje
   End Function

   Public Sub SetLow(ByVal low As String)
      strLow = low
   End Sub

   Public Function GetLow() As String
      Return strLow
   End Function

   ''' <summary>
   ''' High is not checked against Low or Price, so an inconsistent range is kept as given.
   ''' </summary>
   Public Sub SetHigh(ByVal high As String)
      strHigh = high
   End Sub

   Public Function GetHigh() As String
      Return strHigh
   End Function

   ''' <summary>
   ''' Today and Yestoday hold separate text values; nothing in this class relates them to Price or
   ''' Scale.
   ''' </summary>
   Public Sub SetToday(ByVal today As String)
      strToday = today
   End Sub

   Public Function GetToday() As String
      Return strToday
   End Function

   Public Sub SetYestoday(ByVal yestoday As String)
      strYestoday = yestoday
   End Sub

   Public Function GetYestoday() As String
      Return strYestoday
   End Function

   ''' <summary>
   ''' Buy and Sell are fields separate from the level-1 prices, and nothing in this class keeps
   ''' them equal.
   ''' </summary>
   Public Sub SetBuy(ByVal buy As String)
      strBuy = buy
   End Sub

   Public Function GetBuy() As String
      Return strBuy
   End Function

   Public Sub SetSell(ByVal sell As String)
      strSell = sell
   End Sub

   Public Function GetSell() As String
      Return strSell
   End Function

   ''' <summary>
   ''' Buy-side level accessors follow. A level's price and hand count are set independently, so
   ''' updating one level means calling both setters.
   ''' </summary>
   Public Sub SetBuyPrice1(ByVal buyPrice1 As String)
      strBuyPrice1 = buyPrice1
   End Sub

   Public Function GetBuyPrice1() As String
      Return strBuyPrice1
   End Function

   Public Sub SetBuyHand1(ByVal buyHand1 As String)
      strBuyHand1 = buyHand1
   End Sub

   Public Function GetBuyHand1() As String
      Return strBuyHand1
   End Function

   Public Sub SetBuyPrice2(ByVal buyPrice2 As String)
      strBuyPrice2 = buyPrice2
   End Sub

   Public Function GetBuyPrice2() As String
      Return strBuyPrice2
   End Function

   Public Sub SetBuyHand2(ByVal buyHand2 As String)
      strBuyHand2 = buyHand2
   End Sub

   Public Function GetBuyHand2() As String
      Return strBuyHand2
   End Function

   Public Sub SetBuyPrice3(ByVal buyPrice3 As String)
      strBuyPrice3 = buyPrice3
   End Sub

   Public Function GetBuyPrice3() As String
      Return strBuyPrice3
   End Function

   Public Sub SetBuyHand3(ByVal buyHand3 As String)
      strBuyHand3 = buyHand3
   End Sub

   Public Function GetBuyHand3() As String
      Return strBuyHand3
   End Function

   Public Sub SetBuyPrice4(ByVal buyPrice4 As String)
      strBuyPrice4 = buyPrice4
   End Sub

   Public Function GetBuyPrice4() As String
      Return strBuyPrice4
   End Function

   Public Sub SetBuyHand4(ByVal buyHand4 As String)
      strBuyHand4 = buyHand4
   End Sub

   Public Function GetBuyHand4() As String
      Return strBuyHand4
   End Function

   Public Sub SetBuyPrice5(ByVal buyPrice5 As String)
      strBuyPrice5 = buyPrice5
   End Sub

   Public Function GetBuyPrice5() As String
      Return strBuyPrice5
   End Function

   Public Sub SetBuyHand5(ByVal buyHand5 As String)
      strBuyHand5 = buyHand5
   End Sub

   Public Function GetBuyHand5() As String
      Return strBuyHand5
   End Function

   ''' <summary>
   ''' Sell-side level accessors mirror the buy side for levels 1 to 5, with the same unchecked
   ''' pairing of price and hand count.
   ''' </summary>
   Public Sub SetSellPrice1(ByVal sellPrice1 As String)
      strSellPrice1 = sellPrice1
   End Sub

   Public Function GetSellPrice1() As String
      Return strSellPrice1
   End Function

   Public Sub SetSellHand1(ByVal sellHand1 As String)
      strSellHand1 = sellHand1
   End Sub

   Public Function GetSellHand1() As String
      Return strSellHand1
   End Function

   Public Sub SetSellPrice2(ByVal sellPrice2 As String)
      strSellPrice2 = sellPrice2
   End Sub

   Public Function GetSellPrice2() As String
      Return strSellPrice2
   End Function

   Public Sub SetSellHand2(ByVal sellHand2 As String)
      strSellHand2 = sellHand2
   End Sub

   Public Function GetSellHand2() As String
      Return strSellHand2
   End Function

   Public Sub SetSellPrice3(ByVal sellPrice3 As String)
      strSellPrice3 = sellPrice3
   End Sub

   Public Function GetSellPrice3() As String
      Return strSellPrice3
   End Function

   Public Sub SetSellHand3(ByVal sellHand3 As String)
      strSellHand3 = sellHand3
   End Sub

   Public Function GetSellHand3() As String
      Return strSellHand3
   End Function

   Public Sub SetSellPrice4(ByVal sellPrice4 As String)
      strSellPrice4 = sellPrice4
   End Sub

   Public Function GetSellPrice4() As String
      Return strSellPrice4
   End Function

   Public Sub SetSellHand4(ByVal sellHand4 As String)
      strSellHand4 = sellHand4
   End Sub

   Public Function GetSellHand4() As String
      Return strSellHand4
   End Function

   Public Sub SetSellPrice5(ByVal sellPrice5 As String)
      strSellPrice5 = sellPrice5
   End Sub

   Public Function GetSellPrice5() As String
      Return strSellPrice5
   End Function

   ''' <summary>
   ''' This is the last accessor pair; unlike Stock, this class carries no cost price or held count.
   ''' </summary>
   Public Sub SetSellHand5(ByVal sellHand5 As String)
      strSellHand5 = sellHand5
   End Sub

   Public Function GetSellHand5() As String
      Return strSellHand5
   End Function
#End Region
End Class
