''' <summary>
''' Two public, reassignable base request strings, each ending in a list parameter.
''' </summary>
Module mdlConstant
   Public strStockServer As String = "http://hq.sinajs.cn/list="
   Public urlStockTop As String = "http://hq.sinajs.cn/format=text&rn=@&list="
End Module
