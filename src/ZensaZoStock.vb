' Fetches quote text from a remote server over HTTP and turns it into arrays of Stock or
' StockJobber objects. GetStock and GetStockJobber both hand the code list to GetData. GetData
' downloads the reply with GetHtml, splits it on semicolons and reduces each entry through
' HtmlToInfo to "code,field,field..." text. The public methods then split that text on commas,
' copy 34 positional fields into setters, and derive direction and percent change with GetStatus
' and GetScale. GetStockTop reads a ranking page through GetHtml and parses its bracketed lists
' into four-field Stock objects, while LongCode prefixes a bare code with "sh" or "sz".
Imports System.Net
Imports System.Text
Imports System.IO
Public Class ZensaZoStock

#Region "公有方法"

    ''' <summary>
    ''' 通过阿凡达主机获取股票信息
    ''' </summary>
    ''' <param name="stockCodes">传入股票代码集合但不能超过50</param>
    ''' <returns>股票信息数组</returns>
    Public Function GetStock(ByVal stockCodes As String) As Stock()
        Dim listStock As Stock()
        If stockCodes.Equals("") Then Return Nothing
        Dim info As Array = GetData(stockCodes)
        If info Is Nothing Or info.Length = 0 Then Return Nothing
        ' The result has one slot per entry from GetData. An entry that is "ERROR", or that does
        ' not split into exactly 34 fields, leaves its slot Nothing, so callers must check each
        ' element.
        ReDim listStock(info.Length - 1)
        For i As Integer = 0 To info.Length - 1
            If info(i).Equals("ERROR") Then listStock(i) = Nothing
            Dim tmp As Array = info(i).split(",")
            ' Index 0 is the code that HtmlToInfo put in front, index 1 is the name, and indexes
            ' 31 and 32 hold date and time.
            If (tmp Is Nothing = False) And tmp.Length = 34 Then
                listStock(i) = New Stock
                listStock(i).SetCode(tmp(0))
                listStock(i).SetName(tmp(1))
                listStock(i).SetDate(tmp(31))
                listStock(i).SetTime(tmp(32))
                listStock(i).SetPrice(tmp(4))
                ' Direction and percent change both compare the current price at index 4 with the
                ' previous close at index 3.
                listStock(i).SetStatus(GetStatus(tmp(4), tmp(3)))
                listStock(i).SetScale(GetScale(tmp(4), tmp(3)))
                listStock(i).SetCjl(tmp(9))
                listStock(i).SetCje(tmp(10))
                listStock(i).SetLow(tmp(6))
                listStock(i).SetHigh(tmp(5))
                listStock(i).SetToday(tmp(2))
                listStock(i).SetYestoday(tmp(3))
                listStock(i).SetBuy(tmp(7))
                listStock(i).SetSell(tmp(8))
                ' Order-book levels alternate hand then price. Buy level n has its hand at 9+2n
                ' and its price at 10+2n, so level 1 reads 11 and 12. Sell level n uses 19+2n and
                ' 20+2n, so level 5 reads 29 and 30.
                listStock(i).SetBuyPrice1(tmp(12))
                listStock(i).SetBuyHand1(tmp(11))
                listStock(i).SetBuyPrice2(tmp(14))
                listStock(i).SetBuyHand2(tmp(13))
                listStock(i).SetBuyPrice3(tmp(16))
                listStock(i).SetBuyHand3(tmp(15))
                listStock(i).SetBuyPrice4(tmp(18))
                listStock(i).SetBuyHand4(tmp(17))
                listStock(i).SetBuyPrice5(tmp(20))
                listStock(i).SetBuyHand5(tmp(19))
                listStock(i).SetSellPrice1(tmp(22))
                listStock(i).SetSellHand1(tmp(21))
                listStock(i).SetSellPrice2(tmp(24))
                listStock(i).SetSellHand2(tmp(23))
                listStock(i).SetSellPrice3(tmp(26))
                listStock(i).SetSellHand3(tmp(25))
                listStock(i).SetSellPrice4(tmp(28))
                listStock(i).SetSellHand4(tmp(27))
                listStock(i).SetSellPrice5(tmp(30))
                listStock(i).SetSellHand5(tmp(29))
            End If
        Next
        Return listStock
    End Function

    ''' <summary>
    ''' 股通信息
    ''' </summary>
    ''' <param name="topType">turn:5日委比,amp:今日振幅,range5d:5日涨幅,amount:成交额大于2亿</param>
    Public Function GetStockTop(ByVal topType As String) As Stock()

        If topType.Equals("") Then Return Nothing
        Dim topHtml As String
        Try
            ' GetHtml returns "ERROR" instead of throwing on network failure. That text has no
            ' "=", so the check below returns Nothing.
            topHtml = GetHtml(urlStockTop & topType)
        Catch ex As Exception
            Return Nothing
        End Try
        Dim strCodes() As String = topHtml.Split("=")
        If strCodes.Length < 2 Then Return Nothing
        ' The text after the first "=" is flattened into records and fields. For example,
        ' [["a","b","1.5","9"],["c","d","2","3"]] becomes a,b,1.5,9;c,d,2,3. Only the piece
        ' between the first and second "=" is used.
        Dim topCodes As String = strCodes(1).Replace("],[", ";").Replace("[", "").Replace("]", "").Replace("""", "")
        Dim str() As String = topCodes.Split(";")
        Dim listStockTop As Stock()
        Dim tmp() As String
        Try
            ReDim listStockTop(str.Length - 1)
            For i As Integer = 0 To str.Length - 1
                tmp = str(i).Split(",")
                Dim stockTop As New Stock()
                stockTop.SetCode(tmp(0))
                stockTop.SetName(tmp(1))
                ' The ranking reply already carries the percent change, so only a "%" sign is
                ' appended instead of computing it with GetScale.
                stockTop.SetScale(tmp(2) & "%")
                stockTop.SetPrice(tmp(3))
                listStockTop(i) = stockTop
            Next
        Catch ex As Exception
            ' A record with fewer than four fields throws here. That shows a message box with its
            ' first field and discards the whole result.
            MsgBox(tmp(0) & ex.Message)
            Return Nothing
        End Try

        Return listStockTop
    End Function

    ''' <summary>
    ''' 获取股票的买卖
    ''' </summary>
    Public Function GetStockJobber(ByVal stockCodes As String) As StockJobber()

        If stockCodes.Equals("") Then Return Nothing
        Dim info As Array = GetData(stockCodes)
        If info Is Nothing Or info.Length = 0 Then Return Nothing
        ' The parse is identical to GetStock, including the 34-field check and the index layout,
        ' but it fills StockJobber objects.
        Dim lstStockJobber(info.Length - 1) As StockJobber
        For i As Integer = 0 To info.Length - 1
            If info(i).Equals("ERROR") Then lstStockJobber(i) = Nothing
            Dim tmp As Array = info(i).split(",")
            If (tmp Is Nothing = False) And tmp.Length = 34 Then
                lstStockJobber(i) = New StockJobber()
                lstStockJobber(i).SetCode(tmp(0))
                lstStockJobber(i).SetName(tmp(1))
                lstStockJobber(i).SetDate(tmp(31))
                lstStockJobber(i).SetTime(tmp(32))
                lstStockJobber(i).SetPrice(tmp(4))
                lstStockJobber(i).SetStatus(GetStatus(tmp(4), tmp(3)))
                lstStockJobber(i).SetScale(GetScale(tmp(4), tmp(3)))
                lstStockJobber(i).SetCjl(tmp(9))
                lstStockJobber(i).SetCje(tmp(10))
                lstStockJobber(i).SetLow(tmp(6))
                lstStockJobber(i).SetHigh(tmp(5))
                lstStockJobber(i).SetToday(tmp(2))
                lstStockJobber(i).SetYestoday(tmp(3))
                lstStockJobber(i).SetBuy(tmp(7))
                lstStockJobber(i).SetSell(tmp(8))
                lstStockJobber(i).SetBuyPrice1(tmp(12))
                lstStockJobber(i).SetBuyHand1(tmp(11))
                lstStockJobber(i).SetBuyPrice2(tmp(14))
                lstStockJobber(i).SetBuyHand2(tmp(13))
                lstStockJobber(i).SetBuyPrice3(tmp(16))
                lstStockJobber(i).SetBuyHand3(tmp(15))
                lstStockJobber(i).SetBuyPrice4(tmp(18))
                lstStockJobber(i).SetBuyHand4(tmp(17))
                lstStockJobber(i).SetBuyPrice5(tmp(20))
                lstStockJobber(i).SetBuyHand5(tmp(19))
                lstStockJobber(i).SetSellPrice1(tmp(22))
                lstStockJobber(i).SetSellHand1(tmp(21))
                lstStockJobber(i).SetSellPrice2(tmp(24))
                lstStockJobber(i).SetSellHand2(tmp(23))
                lstStockJobber(i).SetSellPrice3(tmp(26))
                lstStockJobber(i).SetSellHand3(tmp(25))
                lstStockJobber(i).SetSellPrice4(tmp(28))
                lstStockJobber(i).SetSellHand4(tmp(27))
                lstStockJobber(i).SetSellPrice5(tmp(30))
                lstStockJobber(i).SetSellHand5(tmp(29))
            End If
        Next
        Return lstStockJobber
    End Function

#End Region

#Region "私有方法"

    Private Function GetData(ByVal stockCodes As String) As Array
        If stockCodes Is Nothing Or stockCodes = "" Or stockCodes.Equals("") Then Return Nothing
        Dim info As String = GetHtml(strStockServer & stockCodes)
        Dim strCodes() As String = info.Split(";")
        ' Each entry is taken as ending with ";", so the last piece after the final semicolon is
        ' skipped. If the reply is "ERROR" and has no semicolon, the array is empty and the public
        ' callers return Nothing.
        Dim arrCodes(strCodes.Length - 2) As String
        ' An entry that fails to parse becomes "ERROR", and the entries after it are still read.
        For i As Integer = 0 To strCodes.Length - 2
            Try
                arrCodes(i) = HtmlToInfo(strCodes(i))
            Catch ex As Exception
                arrCodes(i) = "ERROR"
            End Try
        Next
        Return arrCodes
    End Function

    Private Function GetHtml(ByVal url As String) As String
        Try
            Dim myrequest As WebRequest = WebRequest.Create(url)
            Dim myresponse As WebResponse = myrequest.GetResponse
            Dim resStream As Stream = myresponse.GetResponseStream
            ' The reply is decoded as GB2312 so that names arrive as readable text. Any failure in
            ' the request, the read or the decoding yields the string "ERROR".
            Dim r As New StreamReader(resStream, Encoding.GetEncoding("gb2312"))
            Dim sRet As String = r.ReadToEnd
            myresponse.Close()
            Return sRet
        Catch ex As Exception
            Return "ERROR"
        End Try

    End Function

    Private Function HtmlToInfo(ByVal html As String) As String
        If html Is Nothing = False And html.Equals("ERROR") Then Return "ERROR"
        Dim tmp() As String = html.Split("""")
        ' The text before the first quote loses its "=" and keeps its last 8 characters as the
        ' code, and the quoted text follows it. For example, x_sh600000="A,B" becomes
        ' "sh600000,A,B". The 8 characters match LongCode output, which is a two-letter prefix
        ' plus six digits.
        Return Right(Replace(tmp(0), "=", ""), 8) & "," & tmp(1)
    End Function

    Private Function GetStatus(ByVal price As String, ByVal yestoday As String) As String
        ' Identical strings, or a zero price, give "--" instead of an arrow.
        If price = yestoday Then Return "--"
        If Double.Parse(price) = 0 Then Return "--"
        If Double.Parse(price) > Double.Parse(yestoday) Then
            Return "↑"
        Else
            Return "↓"
        End If
    End Function

    Private Function GetScale(ByVal price As String, ByVal yestoday As String) As String
        If price = yestoday Then Return "0.00%"
        ' A zero price returns the suspension text in place of a percentage.
        If Double.Parse(price) = 0 Then Return "停盘"
        Dim price_d As Double = Double.Parse(price)
        Dim yestoday_d As Double = Double.Parse(yestoday)
        ' For example, a price of 10.5 against a previous close of 10 gives 0.05, which formats as
        ' "5.00%".
        Return ((price_d - yestoday_d) / yestoday_d).ToString("0.00%")
    End Function

#End Region

    Public Function LongCode(ByVal code As String) As String
            Dim newcode As String
            ' Two-digit prefixes are tested before single digits, so "010107" gets "sh" even
            ' though codes starting with "0" otherwise get "sz". So "600000" becomes "sh600000"
            ' and "000001" becomes "sz000001". A code that matches no rule returns Nothing.
            If Left(code, 2) = "58" Then
                newcode = "sh" & code
            ElseIf Left(code, 2) = "03" Then
                newcode = "sz" & code
            ElseIf Left(code, 2) = "51" Or Left(code, 2) = "50" Then
                newcode = "sh" & code
            ElseIf Left(code, 2) = "18" Or Left(code, 2) = "16" Then  '深圳基金
                newcode = "sz" & code
            ElseIf Left(code, 2) = "01" Then
                newcode = "sh" & code
            ElseIf Left(code, 2) = "12" Or Left(code, 2) = "11" Or Left(code, 2) = "10" Then '深圳国债 
                newcode = "sz" & code
            ElseIf Left(code, 1) = "6" Or Left(code, 1) = "9" Then
                newcode = "sh" & code
            ElseIf Left(code, 1) = "0" Or Left(code, 1) = "2" Then
                newcode = "sz" & code
            End If

            Return newcode
        End Function
End Class
