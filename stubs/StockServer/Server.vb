' A stand-in for the quote server, not that server: an HTTP proxy on this machine that answers the
' quote and top-list addresses of src/mdlConstant.vb from quotes.txt beside it. Point http_proxy (or
' WebRequest.DefaultWebProxy) at it. Usage: StockServer.exe [port], port 8090 by default.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Module Server
   ' Each code's feed payloads (the text between the quotes), oldest first; the last is its current quote.
   Private days As New Dictionary(Of String, List(Of String))
   Private codes As New List(Of String)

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

   Private Function Num(ByVal text As String) As Double
      Return Double.Parse(text, CultureInfo.InvariantCulture)
   End Function

End Module
