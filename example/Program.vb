' An example of the StockInfoHelper library: for the plain codes given as arguments it calls each
' public job and prints what comes back, a line per item.
Imports StockInfoHelper

Module Program

   Sub Main(ByVal args() As String)
      ' Every library call below goes through this one ZensaZoStock instance.
      Dim zz As New ZensaZoStock()
      Dim codes As New List(Of String)
      For Each code As String In args
         ' LongCode gives Nothing for a code it can't place (the tests show "300750" and ""), and
         ' that Nothing is still added, so joined then holds an empty piece at its place between
         ' the commas.
         codes.Add(zz.LongCode(code))
         Console.WriteLine("LongCode " & code & ": " & codes.Last())
      Next
      ' The comma-separated long codes that the library and the service take, e.g. arguments
      ' 600000 000001 give "sh600000,sz000001".
      Dim joined As String = String.Join(",", codes)

      Console.WriteLine("GetStock " & joined)
      ' When the call returns Nothing, the loop runs once over a one-item array holding Nothing,
      ' so Print writes the "(Nothing)" line instead of For Each throwing on a null array.
      For Each s As Stock In If(zz.GetStock(joined), {Nothing})
         Print(s)
      Next
      For Each code As String In codes
         Console.Write("New Stock " & code & ": ")
         Print(New Stock(code))
         Console.Write("New StockJobber " & code & ": ")
         ' Any exception from the StockJobber constructor is shown by its type name, and the loop
         ' goes on with the next code.
         Try
            Print(New StockJobber(code, "user", "machine", "sn"))
         Catch ex As Exception
            Console.WriteLine(ex.GetType().Name)
         End Try
      Next
      Console.WriteLine("GetStockJobber " & joined)
      For Each j As StockJobber In If(zz.GetStockJobber(joined), {Nothing})
         Print(j)
      Next
      For Each topType As String In {"amp", "amount", "range5d", "turn"}
         Console.WriteLine("GetStockTop " & topType)
         For Each s As Stock In If(zz.GetStockTop(topType), {Nothing})
            Print(s)
         Next
      Next

      Dim service As New StockWS.StockInfo()
      ' GetStockData must come first, because its feed text is the input that getStock and
      ' getStockJobber parse below.
      Dim text As String = service.GetStockData(joined, "user", "machine", "sn")
      Console.Write("StockInfo.GetStockData " & joined & ":" & vbLf & text)
      Console.WriteLine("StockInfo.getStock")
      For Each s As StockWS.Stock In If(service.getStock(text, "user", "machine", "sn"), {Nothing})
         ' The service's Stock exposes str fields rather than Get members, so it is printed here
         ' and not through Print; the empty first piece puts a space before the fields.
         Console.WriteLine(If(s Is Nothing, "  (Nothing)", String.Join(" ", "", s.strCode, s.strName, s.strPrice, s.strStatus, s.strScale, s.strDate, s.strTime)))
      Next
      Console.WriteLine("StockInfo.getStockJobber")
      For Each j As StockWS.StockJobber In If(service.getStockJobber(text), {Nothing})
         Console.WriteLine(If(j Is Nothing, "  (Nothing)", String.Join(" ", "", j.strCode, j.strName, j.strPrice, j.strStatus, j.strScale, j.strDate, j.strTime)))
      Next
      Console.WriteLine("StockInfo.GetRegInfo: " & service.GetRegInfo("user", "machine", "sn"))
      Console.WriteLine("StockInfo.BriratiaZensaZo: " & service.BriratiaZensaZo("one", "two", "three", "four"))
      ' SetLog can answer Nothing, so a marker is printed in its place.
      Console.WriteLine("StockInfo.SetLog: " & If(service.SetLog(joined, "user", "machine", "sn"), "(Nothing)"))
   End Sub

   ''' <summary>
   ''' Takes Object and calls GetCode through GetTime late-bound, so one routine prints both Stock
   ''' and StockJobber.
   ''' </summary>
   Private Sub Print(ByVal s As Object)
      Console.WriteLine(If(s Is Nothing, "  (Nothing)", String.Join(" ", "", s.GetCode, s.GetName, s.GetPrice, s.GetStatus, s.GetScale, s.GetDate, s.GetTime)))
   End Sub

End Module
