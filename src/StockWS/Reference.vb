' Wraps the StockInfo SOAP web service as a client proxy: StockInfo sends six operations over
' HTTP, and Stock is the shape into which the getStock reply is read. Each operation comes in
' three forms that share one wire format: a blocking call built on Invoke, a Begin/End pair built
' on BeginInvoke and EndInvoke, and an event form in which an xxxAsync method hands a cached
' callback to InvokeAsync and the matching On...OperationCompleted method raises the xxxCompleted
' event. The Url and UseDefaultCredentials properties share the useDefaultCredentialsSetExplicitly
' flag, so that moving the endpoint off a local development server drops default credentials
' unless a caller chose them. Stock holds only strings, so any numeric or date parsing is left to
' the caller.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace StockWS
    
    ''' <summary>
    ''' The binding name must match a binding the service describes. DebuggerStepThrough makes the
    ''' debugger step over these members, so a breakpoint must be set inside one of them to stop
    ''' there.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="StockInfoSoap", [Namespace]:="http://tempuri.org/StockWS/StockInfo")>  _
    Public Class StockInfo
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One delegate per operation, created on the first xxxAsync call of that operation and
        ''' reused afterwards. Each points at the On...OperationCompleted method of the same
        ''' operation, which turns the library's completion data into the typed event.
        ''' </summary>
        Private BriratiaZensaZoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStockDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRegInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getStockOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getStockJobberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or once the constructor has found
        ''' a non-local endpoint. Only while it is False may the Url setter switch default
        ''' credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This assignment runs through the shadowing Url setter below. This endpoint's host is
            ' not localhost, so the Else branch runs and the flag ends up True, after which Url
            ' changes leave UseDefaultCredentials untouched.
            Me.Url = "http://www.stockservice.example/StockInfo.asmx"
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowing property, which sets the flag True as a side
                ' effect. The next line must therefore come after it, to record that no caller
                ' made this choice.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides: code that holds this object as a SoapHttpClientProtocol sets the
        ''' base Url directly and skips the credential check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are cleared only when all three tests hold: the current
                ' endpoint is local, no caller has set UseDefaultCredentials, and the new endpoint
                ' is not local. After the constructor has run with its own endpoint, the flag is
                ' already True, so this setter then only stores the value.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' The value is stored after the check so that the check can still compare the old
                ' MyBase.Url with the new value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed rather than overridden, so only assignments made through a StockInfo-typed
        ''' reference set the flag.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even of False, counts as an explicit choice. After it, changing
                ' Url leaves UseDefaultCredentials alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised on the thread the completion is posted to, once per BriratiaZensaZoAsync call,
        ''' and only if a handler is attached when the call finishes.
        ''' </summary>
        Public Event BriratiaZensaZoCompleted As BriratiaZensaZoCompletedEventHandler
        
        ''' <summary>
        ''' Each of the remaining events is raised only by its own On...OperationCompleted method.
        ''' That method copies Results, Error, Cancelled and UserState from the library's
        ''' InvokeCompletedEventArgs into the typed arguments.
        ''' </summary>
        Public Event GetStockDataCompleted As GetStockDataCompletedEventHandler
        
        Public Event GetRegInfoCompleted As GetRegInfoCompletedEventHandler
        
        Public Event getStockCompleted As getStockCompletedEventHandler
        
        Public Event getStockJobberCompleted As getStockJobberCompletedEventHandler
        
        Public Event SetLogCompleted As SetLogCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped: each parameter name becomes a request element name. Renaming
        ''' harry, alsaro, zensazo or briratia changes the message the service receives, and the
        ''' action and namespace strings must match the service binding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockWS/StockInfo/BriratiaZensaZo", RequestNamespace:="http://tempuri.org/StockWS/StockInfo", ResponseNamespace:="http://tempuri.org/StockWS/StockInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BriratiaZensaZo(ByVal harry As String, ByVal alsaro As String, ByVal zensazo As String, ByVal briratia As String) As Boolean
            ' Invoke finds the SoapDocumentMethod attribute by this method name, so the string
            ' must equal the method's own name, and the array must follow the parameter order. The
            ' reply's single return value is results(0). A SOAP fault or an HTTP failure is thrown
            ' from Invoke rather than returned as False.
            Dim results() As Object = Me.Invoke("BriratiaZensaZo", New Object() {harry, alsaro, zensazo, briratia})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' asyncState comes back unchanged on the IAsyncResult. The matching EndBriratiaZensaZo
        ''' must be called to collect the result or the error.
        ''' </summary>
        Public Function BeginBriratiaZensaZo(ByVal harry As String, ByVal alsaro As String, ByVal zensazo As String, ByVal briratia As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("BriratiaZensaZo", New Object() {harry, alsaro, zensazo, briratia}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Pass only an IAsyncResult from BeginBriratiaZensaZo. Any error from the call is thrown
        ''' here, not in Begin.
        ''' </summary>
        Public Function EndBriratiaZensaZo(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub BriratiaZensaZoAsync(ByVal harry As String, ByVal alsaro As String, ByVal zensazo As String, ByVal briratia As String)
            ' Convenience overload: the completion event's UserState will be Nothing, so handlers
            ' cannot tell overlapping calls made through this overload apart.
            Me.BriratiaZensaZoAsync(harry, alsaro, zensazo, briratia, Nothing)
        End Sub
        
        Public Overloads Sub BriratiaZensaZoAsync(ByVal harry As String, ByVal alsaro As String, ByVal zensazo As String, ByVal briratia As String, ByVal userState As Object)
            ' Created lazily and then reused. One delegate can serve overlapping calls because
            ' each completion carries its own InvokeCompletedEventArgs.
            If (Me.BriratiaZensaZoOperationCompleted Is Nothing) Then
                Me.BriratiaZensaZoOperationCompleted = AddressOf Me.OnBriratiaZensaZoOperationCompleted
            End If
            ' Returns immediately. The result, error or cancellation arrives through
            ' OnBriratiaZensaZoOperationCompleted.
            Me.InvokeAsync("BriratiaZensaZo", New Object() {harry, alsaro, zensazo, briratia}, Me.BriratiaZensaZoOperationCompleted, userState)
        End Sub
        
        Private Sub OnBriratiaZensaZoOperationCompleted(ByVal arg As Object)
            ' BriratiaZensaZoCompletedEvent is the hidden delegate field behind the event. With no
            ' handlers the result is dropped and nothing is raised.
            If (Not (Me.BriratiaZensaZoCompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs that InvokeAsync passes to the callback. The
                ' cast fails for any other object, so this method is only meant to be handed to
                ' InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BriratiaZensaZoCompleted(Me, New BriratiaZensaZoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding rules as BriratiaZensaZo: codes, user, machine and sn are request element
        ''' names, and the result is one string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockWS/StockInfo/GetStockData", RequestNamespace:="http://tempuri.org/StockWS/StockInfo", ResponseNamespace:="http://tempuri.org/StockWS/StockInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStockData(ByVal codes As String, ByVal user As String, ByVal machine As String, ByVal sn As String) As String
            ' Same Invoke contract as BriratiaZensaZo. The reply's string is returned without
            ' parsing, so its format is whatever the service sends.
            Dim results() As Object = Me.Invoke("GetStockData", New Object() {codes, user, machine, sn})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Unlike GetStockDataAsync, this form raises no event. The library calls the callback
        ''' directly when the reply arrives, instead of posting it back to the caller's
        ''' synchronization context.
        ''' </summary>
        Public Function BeginGetStockData(ByVal codes As String, ByVal user As String, ByVal machine As String, ByVal sn As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetStockData", New Object() {codes, user, machine, sn}, callback, asyncState)
        End Function
        
        Public Function EndGetStockData(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetStockDataAsync(ByVal codes As String, ByVal user As String, ByVal machine As String, ByVal sn As String)
            Me.GetStockDataAsync(codes, user, machine, sn, Nothing)
        End Sub
        
        Public Overloads Sub GetStockDataAsync(ByVal codes As String, ByVal user As String, ByVal machine As String, ByVal sn As String, ByVal userState As Object)
            If (Me.GetStockDataOperationCompleted Is Nothing) Then
                Me.GetStockDataOperationCompleted = AddressOf Me.OnGetStockDataOperationCompleted
            End If
            Me.InvokeAsync("GetStockData", New Object() {codes, user, machine, sn}, Me.GetStockDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStockDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStockDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStockDataCompleted(Me, New GetStockDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockWS/StockInfo/GetRegInfo", RequestNamespace:="http://tempuri.org/StockWS/StockInfo", ResponseNamespace:="http://tempuri.org/StockWS/StockInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRegInfo(ByVal user As String, ByVal machine As String, ByVal sn As String) As Boolean
            ' Sends three request elements, user, machine and sn. GetStockData, getStock and
            ' SetLog send the same three after their first argument.
            Dim results() As Object = Me.Invoke("GetRegInfo", New Object() {user, machine, sn})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginGetRegInfo(ByVal user As String, ByVal machine As String, ByVal sn As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRegInfo", New Object() {user, machine, sn}, callback, asyncState)
        End Function
        
        Public Function EndGetRegInfo(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetRegInfoAsync(ByVal user As String, ByVal machine As String, ByVal sn As String)
            Me.GetRegInfoAsync(user, machine, sn, Nothing)
        End Sub
        
        Public Overloads Sub GetRegInfoAsync(ByVal user As String, ByVal machine As String, ByVal sn As String, ByVal userState As Object)
            If (Me.GetRegInfoOperationCompleted Is Nothing) Then
                Me.GetRegInfoOperationCompleted = AddressOf Me.OnGetRegInfoOperationCompleted
            End If
            Me.InvokeAsync("GetRegInfo", New Object() {user, machine, sn}, Me.GetRegInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRegInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRegInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRegInfoCompleted(Me, New GetRegInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockWS/StockInfo/getStock", RequestNamespace:="http://tempuri.org/StockWS/StockInfo", ResponseNamespace:="http://tempuri.org/StockWS/StockInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getStock(ByVal strHtml As String, ByVal user As String, ByVal machine As String, ByVal sn As String) As Stock()
            ' XmlSerializer builds the returned array from the response, one Stock per item,
            ' filling each Stock through its public property names. CType only changes the static
            ' type.
            Dim results() As Object = Me.Invoke("getStock", New Object() {strHtml, user, machine, sn})
            Return CType(results(0),Stock())
        End Function
        
        Public Function BegingetStock(ByVal strHtml As String, ByVal user As String, ByVal machine As String, ByVal sn As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The lowercase operation name is kept in both the string and the method names, and
            ' the string passed to BeginInvoke must match the getStock method exactly.
            Return Me.BeginInvoke("getStock", New Object() {strHtml, user, machine, sn}, callback, asyncState)
        End Function
        
        Public Function EndgetStock(ByVal asyncResult As System.IAsyncResult) As Stock()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Stock())
        End Function
        
        Public Overloads Sub getStockAsync(ByVal strHtml As String, ByVal user As String, ByVal machine As String, ByVal sn As String)
            Me.getStockAsync(strHtml, user, machine, sn, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState reaches the getStockCompleted handler unchanged. It is the only way to match a
        ''' reply to its request when several calls overlap.
        ''' </summary>
        Public Overloads Sub getStockAsync(ByVal strHtml As String, ByVal user As String, ByVal machine As String, ByVal sn As String, ByVal userState As Object)
            If (Me.getStockOperationCompleted Is Nothing) Then
                Me.getStockOperationCompleted = AddressOf Me.OngetStockOperationCompleted
            End If
            Me.InvokeAsync("getStock", New Object() {strHtml, user, machine, sn}, Me.getStockOperationCompleted, userState)
        End Sub
        
        Private Sub OngetStockOperationCompleted(ByVal arg As Object)
            If (Not (Me.getStockCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getStockCompleted(Me, New getStockCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockWS/StockInfo/getStockJobber", RequestNamespace:="http://tempuri.org/StockWS/StockInfo", ResponseNamespace:="http://tempuri.org/StockWS/StockInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getStockJobber(ByVal strHtml As String) As StockJobber()
            ' Only strHtml is sent; unlike the other operations, no user, machine or sn travel
            ' with this request.
            Dim results() As Object = Me.Invoke("getStockJobber", New Object() {strHtml})
            Return CType(results(0),StockJobber())
        End Function
        
        Public Function BegingetStockJobber(ByVal strHtml As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getStockJobber", New Object() {strHtml}, callback, asyncState)
        End Function
        
        Public Function EndgetStockJobber(ByVal asyncResult As System.IAsyncResult) As StockJobber()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),StockJobber())
        End Function
        
        Public Overloads Sub getStockJobberAsync(ByVal strHtml As String)
            Me.getStockJobberAsync(strHtml, Nothing)
        End Sub
        
        Public Overloads Sub getStockJobberAsync(ByVal strHtml As String, ByVal userState As Object)
            If (Me.getStockJobberOperationCompleted Is Nothing) Then
                Me.getStockJobberOperationCompleted = AddressOf Me.OngetStockJobberOperationCompleted
            End If
            Me.InvokeAsync("getStockJobber", New Object() {strHtml}, Me.getStockJobberOperationCompleted, userState)
        End Sub
        
        Private Sub OngetStockJobberOperationCompleted(ByVal arg As Object)
            If (Not (Me.getStockJobberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getStockJobberCompleted(Me, New getStockJobberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StockWS/StockInfo/SetLog", RequestNamespace:="http://tempuri.org/StockWS/StockInfo", ResponseNamespace:="http://tempuri.org/StockWS/StockInfo", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetLog(ByVal codes As String, ByVal user As String, ByVal machine As String, ByVal sn As String) As Object
            ' The declared return type is Object, so results(0) is handed back without a cast,
            ' exactly as the serializer produced it. Callers must check its runtime type before
            ' using it.
            Dim results() As Object = Me.Invoke("SetLog", New Object() {codes, user, machine, sn})
            Return results(0)
        End Function
        
        Public Function BeginSetLog(ByVal codes As String, ByVal user As String, ByVal machine As String, ByVal sn As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetLog", New Object() {codes, user, machine, sn}, callback, asyncState)
        End Function
        
        Public Function EndSetLog(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
        
        Public Overloads Sub SetLogAsync(ByVal codes As String, ByVal user As String, ByVal machine As String, ByVal sn As String)
            Me.SetLogAsync(codes, user, machine, sn, Nothing)
        End Sub
        
        Public Overloads Sub SetLogAsync(ByVal codes As String, ByVal user As String, ByVal machine As String, ByVal sn As String, ByVal userState As Object)
            If (Me.SetLogOperationCompleted Is Nothing) Then
                Me.SetLogOperationCompleted = AddressOf Me.OnSetLogOperationCompleted
            End If
            Me.InvokeAsync("SetLog", New Object() {codes, user, machine, sn}, Me.SetLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetLogCompleted(Me, New SetLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the userState that was given to an xxxAsync call. The cancelled call still
        ''' completes through its On...OperationCompleted method with Cancelled set, so its event is
        ''' raised if a handler is attached.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats an endpoint as a local development server only when its host is localhost, in any
        ''' letter case, and its port is 1024 or higher. Example: localhost on port 8080 gives True;
        ''' localhost on the default HTTP port 80 gives False because 80 &lt; 1024; any other host
        ''' gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing returns False before any Uri parsing is tried.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New System.Uri throws UriFormatException for a relative or malformed string. That
            ' exception reaches whoever set Url or constructed the proxy.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Shape of each item in the getStock reply. XmlSerializer needs the implicit public
    ''' parameterless constructor and public read/write properties, and the XmlType namespace must
    ''' match the response namespace, or the item's elements are skipped and its properties stay
    ''' Nothing. Serializable lets formatters copy the private fields directly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/StockWS/StockInfo")>  _
    Public Class Stock
        
        ''' <summary>
        ''' Backing fields for the properties below. Every value is kept as the text the service
        ''' sent, with no conversion, so empty or malformed values reach callers unchanged. A field
        ''' stays Nothing when its element is absent from the reply.
        ''' </summary>
        Private strCodeField As String
        
        Private strNameField As String
        
        Private strDateField As String
        
        Private strTimeField As String
        
        Private strPriceField As String
        
        Private strStatusField As String
        
        Private strScaleField As String
        
        Private strCjlField As String
        
        Private strCjeField As String
        
        Private strLowField As String
        
        Private strHighField As String
        
        Private strTodayField As String
        
        Private strYestodayField As String
        
        Private strBuyField As String
        
        Private strSellField As String
        
        Private strBuyPrice1Field As String
        
        Private strBuyHand1Field As String
        
        Private strBuyPrice2Field As String
        
        Private strBuyHand2Field As String
        
        Private strBuyPrice3Field As String
        
        Private strBuyHand3Field As String
        
        Private strBuyPrice4Field As String
        
        Private strBuyHand4Field As String
        
        Private strBuyPrice5Field As String
        
        Private strBuyHand5Field As String
        
        Private strSellPrice1Field As String
        
        Private strSellHand1Field As String
        
        Private strSellPrice2Field As String
        
        Private strSellHand2Field As String
        
        Private strSellPrice3Field As String
        
        Private strSellHand3Field As String
        
        Private strSellPrice4Field As String
        
        Private strSellHand4Field As String
        
        Private strSellPrice5Field As String
        
        Private strSellHand5Field As String
        
        ''' <summary>
        ''' Each property name is also its XML element name. Renaming one, even by a single letter
        ''' or a change of case, stops it binding to the service's element and leaves it Nothing
        ''' after deserialization.
        ''' </summary>
        Public Property strCode() As String
            Get
                Return Me.strCodeField
            End Get
            Set
                Me.strCodeField = value
            End Set
        End Property
        
        Public Property strName() As String
            Get
                Return Me.strNameField
            End Get
            Set
                Me.strNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Date and time arrive as two separate strings with no culture or format rule applied
        ''' here; the caller must combine and parse them.
        ''' </summary>
        Public Property strDate() As String
            Get
                Return Me.strDateField
            End Get
            Set
                Me.strDateField = value
            End Set
        End Property
        
        Public Property strTime() As String
            Get
                Return Me.strTimeField
            End Get
            Set
                Me.strTimeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' No numeric type is used, so comparing prices as strings orders them by text: "10.5"
        ''' sorts before "9.8".
        ''' </summary>
        Public Property strPrice() As String
            Get
                Return Me.strPriceField
            End Get
            Set
                Me.strPriceField = value
            End Set
        End Property
        
        Public Property strStatus() As String
            Get
                Return Me.strStatusField
            End Get
            Set
                Me.strStatusField = value
            End Set
        End Property
        
        Public Property strScale() As String
            Get
                Return Me.strScaleField
            End Get
            Set
                Me.strScaleField = value
            End Set
        End Property
        
        Public Property strCjl() As String
            Get
                Return Me.strCjlField
            End Get
            Set
                Me.strCjlField = value
            End Set
        End Property
        
        Public Property strCje() As String
            Get
                Return Me.strCjeField
            End Get
            Set
                Me.strCjeField = value
            End Set
        End Property
        
        Public Property strLow() As String
            Get
                Return Me.strLowField
            End Get
            Set
                Me.strLowField = value
            End Set
        End Property
        
        Public Property strHigh() As String
            Get
                Return Me.strHighField
            End Get
            Set
                Me.strHighField = value
            End Set
        End Property
        
        Public Property strToday() As String
            Get
                Return Me.strTodayField
            End Get
            Set
                Me.strTodayField = value
            End Set
        End Property
        
        Public Property strYestoday() As String
            Get
                Return Me.strYestodayField
            End Get
            Set
                Me.strYestodayField = value
            End Set
        End Property
        
        Public Property strBuy() As String
            Get
                Return Me.strBuyField
            End Get
            Set
                Me.strBuyField = value
            End Set
        End Property
        
        Public Property strSell() As String
            Get
                Return Me.strSellField
            End Get
            Set
                Me.strSellField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Buy-side properties come in five numbered Price/Hand pairs, where price level n goes
        ''' with hand level n. The pairing exists only in the names, not in any structure that keeps
        ''' the two values together.
        ''' </summary>
        Public Property strBuyPrice1() As String
            Get
                Return Me.strBuyPrice1Field
            End Get
            Set
                Me.strBuyPrice1Field = value
            End Set
        End Property
        
        Public Property strBuyHand1() As String
            Get
                Return Me.strBuyHand1Field
            End Get
            Set
                Me.strBuyHand1Field = value
            End Set
        End Property
        
        Public Property strBuyPrice2() As String
            Get
                Return Me.strBuyPrice2Field
            End Get
            Set
                Me.strBuyPrice2Field = value
            End Set
        End Property
        
        Public Property strBuyHand2() As String
            Get
                Return Me.strBuyHand2Field
            End Get
            Set
                Me.strBuyHand2Field = value
            End Set
        End Property
        
        Public Property strBuyPrice3() As String
            Get
                Return Me.strBuyPrice3Field
            End Get
            Set
                Me.strBuyPrice3Field = value
            End Set
        End Property
        
        Public Property strBuyHand3() As String
            Get
                Return Me.strBuyHand3Field
            End Get
            Set
                Me.strBuyHand3Field = value
            End Set
        End Property
        
        Public Property strBuyPrice4() As String
            Get
                Return Me.strBuyPrice4Field
            End Get
            Set
                Me.strBuyPrice4Field = value
            End Set
        End Property
        
        Public Property strBuyHand4() As String
            Get
                Return Me.strBuyHand4Field
            End Get
            Set
                Me.strBuyHand4Field = value
            End Set
        End Property
        
        Public Property strBuyPrice5() As String
            Get
                Return Me.strBuyPrice5Field
            End Get
            Set
                Me.strBuyPrice5Field = value
            End Set
        End Property
        
        Public Property strBuyHand5() As String
            Get
                Return Me.strBuyHand5Field
            End Get
            Set
                Me.strBuyHand5Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sell-side properties mirror the buy side with the same five numbered Price/Hand pairs,
        ''' and the same pairing-by-name rule applies.
        ''' </summary>
        Public Property strSellPrice1() As String
            Get
                Return Me.strSellPrice1Field
            End Get
            Set
                Me.strSellPrice1Field = value
            End Set
        End Property
        
        Public Property strSellHand1() As String
            Get
                Return Me.strSellHand1Field
            End Get
            Set
                Me.strSellHand1Field = value
            End Set
        End Property
        
        Public Property strSellPrice2() As String
            Get
                Return Me.strSellPrice2Field
            End Get
            Set
                Me.strSellPrice2Field = value
            End Set
        End Property
        
        Public Property strSellHand2() As String
            Get
                Return Me.strSellHand2Field
            End Get
            Set
                Me.strSellHand2Field = value
            End Set
        End Property
        
        Public Property strSellPrice3() As String
            Get
                Return Me.strSellPrice3Field
            End Get
            Set
                Me.strSellPrice3Field = value
            End Set
        End Property
        
        Public Property strSellHand3() As String
            Get
                Return Me.strSellHand3Field
            End Get
            Set
                Me.strSellHand3Field = value
            End Set
        End Property
        
        Public Property strSellPrice4() As String
            Get
                Return Me.strSellPrice4Field
            End Get
            Set
                Me.strSellPrice4Field = value
            End Set
        End Property
        
        Public Property strSellHand4() As String
            Get
                Return Me.strSellHand4Field
            End Get
            Set
                Me.strSellHand4Field = value
            End Set
        End Property
        
        Public Property strSellPrice5() As String
            Get
                Return Me.strSellPrice5Field
            End Get
            Set
                Me.strSellPrice5Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setters store any value, including Nothing, without checks, so a Stock built in code can
        ''' hold partial data that the service never sent.
        ''' </summary>
        Public Property strSellHand5() As String
            Get
                Return Me.strSellHand5Field
            End Get
            Set
                Me.strSellHand5Field = value
            End Set
        End Property
    End Class
    
End Namespace
