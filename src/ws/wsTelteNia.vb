' Client proxy that calls a SOAP web service over HTTP, with one group of three methods per remote
' operation. Each synchronous method passes its operation name and an argument array to the
' inherited Invoke. Invoke builds a document/literal wrapped request, posts it to Url, and returns
' the decoded reply as an object array whose first slot is cast to the declared return type. Each
' Begin method starts the same exchange without blocking, and the matching End method collects and
' casts the reply. The only shared state is the inherited Url and connection settings, which are
' read when each call is sent.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ws
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members. The binding attribute names
    ''' the binding and the namespace that the operation attributes below repeat for their request
    ''' and response elements.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsTelteNiaSoap", [Namespace]:="http://telvirix.zenrelio.com/")>  _
    Public Class wsTelteNia
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' Sets the default endpoint. Assign Url after construction to target another server,
            ' since Invoke and BeginInvoke read it when each request goes out, not when the object
            ' is built.
            Me.Url = "http://staging.zenrelio.com/st/wsteltenia.asmx"
        End Sub
        
        ''' <summary>
        ''' The first argument becomes the SOAPAction header. Literal use with Wrapped style means
        ''' the body is one element named after the operation in RequestNamespace, with any
        ''' parameters as child elements in declaration order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getNews() As System.Data.DataSet
            ' Invoke finds this method's attribute by the name string, so the string must match
            ' the method name exactly. The zero-length array means the request element has no
            ' children.
            Dim results() As Object = Me.Invoke("getNews", New Object(-1) {})
            ' The reply array holds the return value in its first slot. The DataSet is rebuilt
            ' from the response XML, and a reply of another type would raise InvalidCastException
            ' here.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the getNews exchange and returns at once. BeginInvoke reuses the attribute of the
        ''' synchronous getNews by name, then runs callback, with asyncState exposed on the
        ''' IAsyncResult, once the reply is in.
        ''' </summary>
        Public Function BegingetNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Needs the IAsyncResult from BegingetNews. It blocks if the reply has not arrived yet,
        ''' and a SOAP fault or transport error from the call is thrown here rather than at the
        ''' Begin call.
        ''' </summary>
        Public Function EndgetNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Takes no arguments and expects a string reply. A SOAP fault returned by the server
        ''' surfaces as a SoapException from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/ping", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ping() As String
            Dim results() As Object = Me.Invoke("ping", New Object(-1) {})
            ' Casting Nothing to String yields Nothing, so an empty reply reaches the caller as a
            ' null string, not an exception.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Leaves the calling thread free. Endping later yields the same string that ping would
        ''' have returned.
        ''' </summary>
        Public Function Beginping(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ping", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function Endping(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The single Double travels as one child element of the wrapped request, named inVersion
        ''' after the parameter.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/isMinVersion", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function isMinVersion(ByVal inVersion As Double) As Boolean
            ' The Double is boxed into the argument array. Positions in the array are matched to
            ' this method's parameters, so the order must follow the signature.
            Dim results() As Object = Me.Invoke("isMinVersion", New Object() {inVersion})
            ' CType of Nothing to Boolean gives False, so a reply without a value reads the same
            ' as a false answer.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The operation's own argument comes first, and callback and asyncState are appended for
        ''' the asynchronous pattern only; they are not sent.
        ''' </summary>
        Public Function BeginisMinVersion(ByVal inVersion As Double, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("isMinVersion", New Object() {inVersion}, callback, asyncState)
        End Function
        
        Public Function EndisMinVersion(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Blocks until the isMinVersion reply is in, and rethrows any failure from the call,
            ' before the Boolean cast.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same shape as ping: no arguments and a string reply, with its own SOAPAction and
        ''' operation element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getVersion", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getVersion() As String
            Dim results() As Object = Me.Invoke("getVersion", New Object(-1) {})
            ' A missing value comes back as Nothing rather than an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Pair with EndgetVersion, passing the IAsyncResult returned here.
        ''' </summary>
        Public Function BegingetVersion(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getVersion", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Another argument-free call whose reply is a string. The proxy does not check or parse
        ''' the returned text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getLatestVersionURL", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getLatestVersionURL() As String
            Dim results() As Object = Me.Invoke("getLatestVersionURL", New Object(-1) {})
            ' The string is handed back exactly as deserialized from the response element.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the getLatestVersionURL exchange. The result is only available through
        ''' EndgetLatestVersionURL.
        ''' </summary>
        Public Function BegingetLatestVersionURL(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getLatestVersionURL", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetLatestVersionURL(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Boolean reply with no arguments, so the value depends only on the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/byPass", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function byPass() As Boolean
            Dim results() As Object = Me.Invoke("byPass", New Object(-1) {})
            ' As with isMinVersion, an absent value converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Returns before the server answers. EndbyPass then raises any error from the exchange.
        ''' </summary>
        Public Function BeginbyPass(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("byPass", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndbyPass(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Boolean operation with no arguments and the same literal wrapped binding as the others.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getFromMarket", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getFromMarket() As Boolean
            Dim results() As Object = Me.Invoke("getFromMarket", New Object(-1) {})
            ' Conversion follows the Boolean rule above: Nothing becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Asynchronous start for getFromMarket. The IAsyncResult must be kept for
        ''' EndgetFromMarket.
        ''' </summary>
        Public Function BegingetFromMarket(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getFromMarket", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetFromMarket(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Declared as Sub, so no reply value is read. Failures still arrive as exceptions from
        ''' Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/registerDevice", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub registerDevice(ByVal deviceGUID As String, ByVal deviceModel As String, ByVal deviceVer As String)
            ' The three strings are sent as child elements in the order deviceGUID, deviceModel,
            ' deviceVer. Reordering the array would put values under the wrong element names.
            Me.Invoke("registerDevice", New Object() {deviceGUID, deviceModel, deviceVer})
        End Sub
        
        Public Function BeginregisterDevice(ByVal deviceGUID As String, ByVal deviceModel As String, ByVal deviceVer As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same arguments as registerDevice, followed by callback and asyncState.
            Return Me.BeginInvoke("registerDevice", New Object() {deviceGUID, deviceModel, deviceVer}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Has nothing to return but still needs to be called, since errors from the asynchronous
        ''' registration are raised here.
        ''' </summary>
        Public Sub EndregisterDevice(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Two string parameters go into the wrapped request, and a DataSet comes back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getStory", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getStory(ByVal stNEWSURL As String, ByVal deviceID As String) As System.Data.DataSet
            ' Arguments are placed as stNEWSURL then deviceID to match the parameter order of
            ' getStory.
            Dim results() As Object = Me.Invoke("getStory", New Object() {stNEWSURL, deviceID})
            ' If the response carries no DataSet, the cast yields Nothing, so callers must check
            ' before reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts getStory with the same two arguments, returning control before the DataSet
        ''' arrives.
        ''' </summary>
        Public Function BegingetStory(ByVal stNEWSURL As String, ByVal deviceID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getStory", New Object() {stNEWSURL, deviceID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks if needed, rethrows call errors, then casts the first reply slot to DataSet.
        ''' </summary>
        Public Function EndgetStory(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Argument-free operation returning a DataSet, following the getNews pattern.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getSingaporeNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getSingaporeNews() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getSingaporeNews", New Object(-1) {})
            ' A reply holding no DataSet casts to Nothing, while another type throws
            ' InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BegingetSingaporeNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getSingaporeNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetSingaporeNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Same argument-free DataSet pattern, with its own SOAPAction and operation element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getTopStories", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getTopStories() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getTopStories", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The operation name string here must stay in step with the synchronous getTopStories
        ''' method, because BeginInvoke looks up its attribute by that name.
        ''' </summary>
        Public Function BegingetTopStories(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getTopStories", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetTopStories(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' DataSet operation with no arguments. The request body is an empty wrapped element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getSEAsiaNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getSEAsiaNews() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getSEAsiaNews", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BegingetSEAsiaNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getSEAsiaNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Collects the getSEAsiaNews reply. Calling it before completion waits for the response.
        ''' </summary>
        Public Function EndgetSEAsiaNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Argument-free DataSet call on the same binding and namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getAsiaNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAsiaNews() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getAsiaNews", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Renaming getAsiaNews without updating this string would break the asynchronous call as
        ''' well as the synchronous one.
        ''' </summary>
        Public Function BegingetAsiaNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getAsiaNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetAsiaNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No arguments and a DataSet reply, built from the response XML by the serializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getWorldNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getWorldNews() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getWorldNews", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Asynchronous start for getWorldNews. The callback may run on a thread other than the
        ''' caller's.
        ''' </summary>
        Public Function BegingetWorldNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getWorldNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetWorldNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' DataSet operation with no arguments, following the same request shape as getNews.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getFinanceNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getFinanceNews() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getFinanceNews", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BegingetFinanceNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getFinanceNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Rethrows any SOAP fault or transport error from the finance call, then casts the reply.
        ''' </summary>
        Public Function EndgetFinanceNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Argument-free call returning a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getSportsNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getSportsNews() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getSportsNews", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin/End pair for getSportsNews. Each IAsyncResult can be ended only by this pair's End
        ''' method.
        ''' </summary>
        Public Function BegingetSportsNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getSportsNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetSportsNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Argument-free DataSet operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getTechNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getTechNews() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getTechNews", New Object(-1) {})
            ' The first reply slot is cast as in the other news calls, so a null response gives
            ' Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BegingetTechNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getTechNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetTechNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Last argument-free DataSet operation, with the same literal wrapped binding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://telvirix.zenrelio.com/getLifestyleNews", RequestNamespace:="http://telvirix.zenrelio.com/", ResponseNamespace:="http://telvirix.zenrelio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getLifestyleNews() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("getLifestyleNews", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BegingetLifestyleNews(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getLifestyleNews", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the lifestyle call. The DataSet, or Nothing, comes from the first slot of the
        ''' EndInvoke array.
        ''' </summary>
        Public Function EndgetLifestyleNews(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
    End Class
    
End Namespace
