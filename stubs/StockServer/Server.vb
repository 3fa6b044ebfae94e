' A stand-in for the quote server and the StockInfo web service, not either of them: an HTTP proxy on
' this machine that answers the quote and top-list addresses of src/mdlConstant.vb, and SOAP posts to
' the service, from quotes.txt beside it. Point http_proxy (or WebRequest.DefaultWebProxy) at it.
' Usage: StockServer.exe [port], port 8090 by default.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Module Server
   ' Each code's feed payloads (the text between the quotes), oldest first; the last is its current quote.
   Private days As New Dictionary(Of String, List(Of String))
   Private codes As New List(Of String)
   Private Const Service As String = "http://tempuri.org/StockWS/StockInfo"
   Private Const Soap As String = "http://schemas.xmlsoap.org/soap/envelope/"
   Private Const Xsi As String = "http://www.w3.org/2001/XMLSchema-instance"

   Public Sub Main(ByVal args() As String)
      Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 8090)
      Start(port)
      Console.WriteLine("StockServer stand-in listening on port " & port)
      Thread.Sleep(Timeout.Infinite)
   End Sub

   ''' <summary>Loads quotes.txt from the program's folder and answers on port until the process ends.</summary>
   Public Sub Start(ByVal port As Integer)
      For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quotes.txt"), Encoding.UTF8)
         Dim at As Integer = line.IndexOf("hq_str_")
         If at < 0 Then Continue For
         Dim code As String = line.Substring(at + 7, line.IndexOf("=") - at - 7)
         If Not days.ContainsKey(code) Then
            days(code) = New List(Of String)
            codes.Add(code)
         End If
         days(code).Add(line.Split(""""c)(1))
      Next
      Dim listener As New HttpListener()
      listener.Prefixes.Add("http://*:" & port & "/")
      listener.Start()
      Dim accept As New Thread(Sub()
                                  Do
                                     Dim context As HttpListenerContext = listener.GetContext()
                                     ThreadPool.QueueUserWorkItem(Sub() Answer(context))
                                  Loop
                               End Sub)
      accept.IsBackground = True
      accept.Start()
   End Sub

   Private Sub Answer(ByVal context As HttpListenerContext)
      Dim response As HttpListenerResponse = context.Response
      Try
         Dim action As String = context.Request.Headers("SOAPAction")
         If context.Request.HttpMethod = "POST" AndAlso action IsNot Nothing Then
            AnswerSoap(context.Request, response, action.Trim(""""c).Substring(action.Trim(""""c).LastIndexOf("/") + 1))
            Return
         End If
         Dim target As String = Uri.UnescapeDataString(context.Request.Url.AbsolutePath)
         Dim arg As String = target.Substring(target.LastIndexOf("list=") + 5)
         Dim text As String = Nothing
         If target.StartsWith("/list=") Then
            text = QuoteText(arg)
         ElseIf target.StartsWith("/format=text") Then
            text = TopText(arg)
         End If
         If text Is Nothing Then
            response.StatusCode = 404
         Else
            response.ContentType = "text/plain; charset=gb2312"
            Dim body() As Byte = Encoding.GetEncoding("gb2312").GetBytes(text)
            response.ContentLength64 = body.Length
            response.OutputStream.Write(body, 0, body.Length)
         End If
      Catch ex As Exception
         Console.WriteLine(ex.ToString())
         response.StatusCode = 500
      Finally
         response.Close()
      End Try
   End Sub

   ''' <summary>For each requested code in order, its current feed line; an unknown code gets an empty one.</summary>
   Private Function QuoteText(ByVal requested As String) As String
      Dim text As New StringBuilder()
      For Each code As String In requested.Split(","c)
         Dim payload As String = If(days.ContainsKey(code), days(code).Last(), "")
         text.Append("var hq_str_" & code & "=""" & payload & """;" & vbLf)
      Next
      Return text.ToString()
   End Function

   ''' <summary>
   ''' The top list of a type, highest value first, as var top=[["code","name","value","price"],...];
   ''' Nothing for a type it doesn't know.
   ''' </summary>
   Private Function TopText(ByVal topType As String) As String
      Dim rows As New List(Of KeyValuePair(Of Double, String))
      For Each code As String In codes
         Dim lines As List(Of String) = days(code)
         Dim f() As String = lines.Last().Split(","c)
         Dim previous As Double = Num(f(2)), price As Double = Num(f(3))
         Dim value As Double, key As Double
         Select Case topType
            Case "amp"
               If previous = 0 Then Continue For
               value = (Num(f(4)) - Num(f(5))) / previous
               key = value
            Case "amount"
               If Num(f(9)) <= 200000000 OrElse previous = 0 Then Continue For
               value = (price - previous) / previous
               key = Num(f(9))
            Case "range5d"
               If lines.Count < 6 Then Continue For
               Dim before As Double = Num(lines(lines.Count - 6).Split(","c)(3))
               If before = 0 Then Continue For
               value = (price - before) / before
               key = value
            Case "turn"
               Dim bid As Double = 0, ask As Double = 0
               For Each line As String In lines.Skip(Math.Max(0, lines.Count - 5))
                  Dim g() As String = line.Split(","c)
                  For level As Integer = 0 To 4
                     bid += Num(g(10 + 2 * level))
                     ask += Num(g(20 + 2 * level))
                  Next
               Next
               If bid + ask = 0 Then Continue For
               value = (bid - ask) / (bid + ask)
               key = value
            Case Else
               Return Nothing
         End Select
         rows.Add(New KeyValuePair(Of Double, String)(key, String.Format("[""{0}"",""{1}"",""{2}"",""{3}""]",
                  code, f(0), (value * 100).ToString("0.00", CultureInfo.InvariantCulture), f(3))))
      Next
      Return "var top=[" & String.Join(",", rows.OrderByDescending(Function(r) r.Key).Select(Function(r) r.Value)) & "]"
   End Function

   ''' <summary>
   ''' Answers one operation of the service: SOAP 1.1, document/literal wrapped, each argument the
   ''' request's child element of its name, the result OPERATIONResult in OPERATIONResponse.
   ''' </summary>
   Private Sub AnswerSoap(ByVal request As HttpListenerRequest, ByVal response As HttpListenerResponse, ByVal operation As String)
      Dim message As New XmlDocument()
      message.Load(request.InputStream)
      Dim args As New Dictionary(Of String, String)
      For Each node As XmlNode In message.GetElementsByTagName(operation, Service)(0).ChildNodes
         args(node.LocalName) = node.InnerText
      Next
      Dim body As New MemoryStream()
      Using w As XmlWriter = XmlWriter.Create(body, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
         w.WriteStartElement("soap", "Envelope", Soap)
         w.WriteAttributeString("xmlns", "xsi", Nothing, Xsi)
         w.WriteStartElement("soap", "Body", Soap)
         w.WriteStartElement(operation & "Response", Service)
         Select Case operation
            Case "GetStockData"
               w.WriteElementString("GetStockDataResult", Service, QuoteText(args("codes")))
            Case "getStock"
               WriteEntries(w, "getStockResult", "Stock", 34, args("strHtml"))
            Case "getStockJobber"
               WriteEntries(w, "getStockJobberResult", "StockJobber", 34, args("strHtml"))
            Case "GetRegInfo", "BriratiaZensaZo"
               ' Registration checks: the stand-in refuses every one.
               w.WriteElementString(operation & "Result", Service, "false")
            Case "SetLog"
               Console.WriteLine("SetLog " & String.Join(" ", args("codes"), args("user"), args("machine"), args("sn")))
            Case Else
               response.StatusCode = 404
               Return
         End Select
         w.WriteEndDocument()
      End Using
      response.ContentType = "text/xml; charset=utf-8"
      response.ContentLength64 = body.Length
      body.WriteTo(response.OutputStream)
   End Sub

   ''' <summary>
   ''' The entries of feed text as elements named after the service's properties; an entry with another
   ''' count of fields (the code and the payload) is nil.
   ''' </summary>
   Private Sub WriteEntries(ByVal w As XmlWriter, ByVal name As String, ByVal entry As String, ByVal fields As Integer, ByVal html As String)
      w.WriteStartElement(name, Service)
      Dim pieces() As String = html.Split(";"c)
      For i As Integer = 0 To pieces.Length - 2
         Dim parts() As String = pieces(i).Split(""""c)
         Dim f() As String = If(parts.Length < 2, {}, (Right(parts(0).Replace("=", ""), 8) & "," & parts(1)).Split(","c))
         w.WriteStartElement(entry, Service)
         If f.Length <> fields Then
            w.WriteAttributeString("nil", Xsi, "true")
         Else
            Dim values As New List(Of KeyValuePair(Of String, String)) From {
               Pair("strCode", f(0)), Pair("strName", f(1)), Pair("strDate", f(31)), Pair("strTime", f(32)),
               Pair("strPrice", f(4)), Pair("strStatus", Direction(f(4), f(3))), Pair("strScale", Change(f(4), f(3))),
               Pair("strCjl", f(9)), Pair("strCje", f(10)), Pair("strLow", f(6)), Pair("strHigh", f(5)),
               Pair("strToday", f(2)), Pair("strYestoday", f(3)), Pair("strBuy", f(7)), Pair("strSell", f(8))}
            ' Five levels a side, each its hands at an odd place and its price at the next.
            For Each side As String In {"Buy", "Sell"}
               For level As Integer = 1 To 5
                  Dim at As Integer = If(side = "Buy", 10, 20) + 2 * level
                  values.Add(Pair("str" & side & "Price" & level, f(at)))
                  values.Add(Pair("str" & side & "Hand" & level, f(at - 1)))
               Next
            Next
            For Each value As KeyValuePair(Of String, String) In values
               w.WriteElementString(value.Key, Service, value.Value)
            Next
         End If
         w.WriteEndElement()
      Next
      w.WriteEndElement()
   End Sub

   Private Function Pair(ByVal key As String, ByVal value As String) As KeyValuePair(Of String, String)
      Return New KeyValuePair(Of String, String)(key, value)
   End Function

   ''' <summary>"↑" or "↓" against the previous close; "--" when unchanged or not traded (price 0).</summary>
   Private Function Direction(ByVal price As String, ByVal previous As String) As String
      If price = previous OrElse Num(price) = 0 Then Return "--"
      Return If(Num(price) > Num(previous), "↑", "↓")
   End Function

   ''' <summary>The change against the previous close as a percentage; "停盘" when not traded (price 0).</summary>
   Private Function Change(ByVal price As String, ByVal previous As String) As String
      If price = previous Then Return "0.00%"
      If Num(price) = 0 Then Return "停盘"
      Return ((Num(price) - Num(previous)) / Num(previous)).ToString("0.00%", CultureInfo.InvariantCulture)
   End Function

   Private Function Num(ByVal text As String) As Double
      Return Double.Parse(text, CultureInfo.InvariantCulture)
   End Function

End Module
