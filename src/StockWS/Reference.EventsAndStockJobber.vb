' Supplies the event plumbing and one data record for a SOAP client of the StockWS service. Each
' delegate is paired with the EventArgs class sharing its prefix. Code in the same assembly builds
' that class from a results array, an error, a cancelled flag and the caller's user state, because
' the constructors are Friend. A handler then reads Result, which first rethrows any recorded
' error or cancellation and then converts element 0 of the array to the declared type. StockJobber
' is the XML-serialized record that getStockJobberCompletedEventArgs returns as an array, and
' every one of its fields is plain text.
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
    ''' Handler shape for a completion event. The sender is whatever raised it, and e carries the
    ''' outcome. The five delegates below follow the same two-argument pattern, each typed to its
    ''' own EventArgs class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub getStockCompletedEventHandler(ByVal sender As Object, ByVal e As getStockCompletedEventArgs)
    
    ''' <summary>
    ''' Its e exposes an array of StockJobber records, the type declared later in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub getStockJobberCompletedEventHandler(ByVal sender As Object, ByVal e As getStockJobberCompletedEventArgs)
    
    ''' <summary>
    ''' Unlike the other handlers, its arguments class hands back Result as a plain Object with no
    ''' conversion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub SetLogCompletedEventHandler(ByVal sender As Object, ByVal e As SetLogCompletedEventArgs)
    
    ''' <summary>
    ''' Its arguments class converts the result to Boolean, as GetRegInfoCompletedEventArgs also
    ''' does.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub BriratiaZensaZoCompletedEventHandler(ByVal sender As Object, ByVal e As BriratiaZensaZoCompletedEventArgs)
    
    ''' <summary>
    ''' Its arguments class returns the result converted to String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub GetStockDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetStockDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub GetRegInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetRegInfoCompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of one call whose payload is a Stock array. The base
    ''' AsyncCompletedEventArgs holds Error, Cancelled and UserState, and this class adds only the
    ''' typed Result on top.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Class getStockCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values from the call. Result reads only element 0, so any further elements are kept
        ''' but never used by this class.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can create it. The array is stored by
        ''' reference and not copied, so later changes to its elements show through Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Stock()
            Get
                ' Throws before the array is touched. If Error is set it raises a
                ' TargetInvocationException wrapping that error, and if the call was cancelled it
                ' raises an InvalidOperationException. A handler must therefore check Error and
                ' Cancelled first or be ready to catch.
                Me.RaiseExceptionIfNecessary
                ' Acts as a reference cast. A Nothing element comes back as Nothing, an element of
                ' another type throws InvalidCastException, and a Nothing results array throws
                ' NullReferenceException on the index.
                Return CType(Me.results(0),Stock())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as getStockCompletedEventArgs, except that Result is typed as a StockJobber
    ''' array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Class getStockJobberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As StockJobber()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 must be a StockJobber array or Nothing; anything else throws
                ' InvalidCastException.
                Return CType(Me.results(0),StockJobber())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result here is untyped, so the handler itself decides what element 0 means and how to
    ''' convert it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Class SetLogCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary
                ' With no cast, no conversion error can arise on this line; errors and
                ' cancellation still surface from the call above it.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps an outcome whose payload is a single Boolean.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Class BriratiaZensaZoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Boolean uses the VB runtime conversion. Nothing becomes
                ' False, a Boolean passes through, the integer 1 becomes True and 0 becomes False,
                ' the string "True" becomes True, and a string such as "abc" throws
                ' InvalidCastException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps an outcome whose payload is a single String.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Class GetStockDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String also uses the VB runtime conversion. Nothing stays
                ' Nothing, a string passes through unchanged, and a non-string primitive is turned
                ' into text, so an Integer 5 would come back as "5".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same Boolean result shape as BriratiaZensaZoCompletedEventArgs.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Class GetRegInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Follows the same conversion rules as that class. Because Nothing yields False
                ' rather than an error, a handler sees False both for a returned False and for a
                ' missing value.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace

Namespace StockWS
    
    ''' <summary>
    ''' XmlSerializer maps each public read/write property to a child element of the same name. The
    ''' XmlType namespace qualifies the type so that it lines up with the elements the service
    ''' sends. Serializable additionally lets formatter-based serialization carry the private
    ''' backing fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType([Namespace]:="http://tempuri.org/StockWS/StockInfo")>  _
    Public Class StockJobber
        
        ''' <summary>
        ''' Every value is held as text, including the price, date and time fields. Callers must
        ''' parse numbers or dates themselves and decide how to treat Nothing or empty strings.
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
        ''' Each property is a plain pass-through to its backing field, with no trimming, validation
        ''' or change notification. Whatever the deserializer or a caller assigns, including
        ''' Nothing, comes back unchanged.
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
        ''' The date and time arrive as separate strings, and nothing in this class combines them or
        ''' checks their format.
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
        ''' strPrice, strLow, strHigh, strToday and strYestoday are free text. Comparing them as
        ''' strings orders "10.5" before "9.8", because the character '1' sorts before '9', so
        ''' convert them to numbers before any arithmetic or ordering.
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
        ''' The buy side comes as five numbered pairs, where strBuyPriceN goes with strBuyHandN of
        ''' the same N. The class does not require both members of a pair to be set.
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
        ''' The sell side mirrors the buy side with the same five numbered price and hand pairs.
        ''' Adding a level needs both a backing field and a public property, since XmlSerializer
        ''' reads and writes only the property.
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
        
        ''' <summary>
        ''' Level 5 is the last pair on each side. Code that walks the levels must name each of the
        ''' ten members per side directly, because the class offers no indexed or collection access
        ''' to them.
        ''' </summary>
        Public Property strSellPrice5() As String
            Get
                Return Me.strSellPrice5Field
            End Get
            Set
                Me.strSellPrice5Field = value
            End Set
        End Property
        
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
