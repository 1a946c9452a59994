' Stand-in for the news service that the program's SOAP proxy (src/ws/wsTelteNia.vb) calls. It
' answers every operation of the proxy as SOAP 1.1 document/literal wrapped in the namespace
' http://telvirix.zenrelio.com/ and serves files over plain HTTP GET on the same port. All answers
' come from the data folder:
'   sections/0.xml .. 8.xml  headlines (DataSet XML, rows <Item> with title, link, description,
'                            pubDate) of 0 top stories, 1 world, 2 singapore, 3 SE Asia, 4 asia,
'                            5 money, 6 sports, 7 science and technology, 8 lifestyle
'   stories/NAME.xml         one story (DataSet XML, first row: title, subtitle, date, by, story,
'                            prestory, storyImg); NAME is the last segment of the story's link
'                            without ".html"
'   service.txt              key=value lines: minVersion, version, updateFile, byPass, fromMarket
'   files/                   pictures and the update file, served by GET /NAME
'   devices.txt              registerDevice appends deviceGUID<TAB>deviceModel<TAB>deviceVer lines

Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Class NewsServer
    Private Const Ns As String = "http://telvirix.zenrelio.com/"
    Private Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Shared ReadOnly SectionOps() As String = {"getTopStories", "getWorldNews", "getSingaporeNews", "getSEAsiaNews", "getAsiaNews", "getFinanceNews", "getSportsNews", "getTechNews", "getLifestyleNews"}
    Private Shared ReadOnly SectionNames() As String = {"TopStories", "World", "Singapore", "SEAsia", "Asia", "Money", "Sports", "ScienceTechnology", "Lifestyle"}

    Private ReadOnly _port As Integer
    Private ReadOnly _dataFolder As String
    Private ReadOnly _devicesLock As New Object()
    Private _listener As HttpListener

    Public Sub New(ByVal port As Integer, ByVal dataFolder As String)
        _port = port
        _dataFolder = dataFolder
    End Sub

    ' Starts listening on 127.0.0.1:port and serves requests on background threads.
    Public Sub Start()
        _listener = New HttpListener()
        _listener.Prefixes.Add("http://127.0.0.1:" & _port.ToString(CultureInfo.InvariantCulture) & "/")
        _listener.Start()
        Dim loopThread As New Thread(AddressOf AcceptLoop)
        loopThread.IsBackground = True
        loopThread.Start(_listener)
    End Sub

    ' Stops listening and frees the port.
    Public Sub [Stop]()
        If _listener IsNot Nothing Then
            _listener.Close()
            _listener = Nothing
        End If
    End Sub

    Private Sub AcceptLoop(ByVal state As Object)
        Dim listener = DirectCast(state, HttpListener)
        Do
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch
                ' Stop closed the listener.
                Return
            End Try
            ThreadPool.QueueUserWorkItem(AddressOf Serve, context)
        Loop
    End Sub

    Private Sub Serve(ByVal state As Object)
        Dim context = DirectCast(state, HttpListenerContext)
        Try
            If context.Request.HttpMethod = "GET" Then
                ServeFile(context)
            Else
                ServeSoap(context)
            End If
            context.Response.Close()
        Catch
            ' The client went away; nothing to answer.
        End Try
    End Sub

    Private Sub ServeFile(ByVal context As HttpListenerContext)
        Dim name = Uri.UnescapeDataString(context.Request.Url.AbsolutePath).TrimStart("/"c)
        Dim path = IO.Path.Combine(_dataFolder, "files", name)
        If name = "" OrElse Not File.Exists(path) Then
            context.Response.StatusCode = 404
            Return
        End If
        Dim bytes = File.ReadAllBytes(path)
        context.Response.ContentType = "application/octet-stream"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Sub ServeSoap(ByVal context As HttpListenerContext)
        Dim bytes As Byte()
        Try
            Dim doc As New XmlDocument()
            doc.Load(context.Request.InputStream)
            Dim body = FirstChildElement(doc.DocumentElement)
            Dim request = FirstChildElement(body)
            If body Is Nothing OrElse body.LocalName <> "Body" OrElse body.NamespaceURI <> SoapNs OrElse request Is Nothing Then
                Throw New InvalidOperationException("Not a SOAP 1.1 request.")
            End If
            ' Addresses in answers point at the service as the client called it.
            Dim baseUri As New Uri(context.Request.Url.GetLeftPart(UriPartial.Authority) & "/")
            bytes = Envelope(Sub(w) Answer(request, baseUri, w))
            context.Response.StatusCode = 200
        Catch ex As Exception
            bytes = Envelope(Sub(w) WriteFault(w, ex.Message))
            context.Response.StatusCode = 500
        End Try
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Shared Function FirstChildElement(ByVal parent As XmlNode) As XmlElement
        If parent Is Nothing Then Return Nothing
        For Each node As XmlNode In parent.ChildNodes
            If TypeOf node Is XmlElement Then Return DirectCast(node, XmlElement)
        Next
        Return Nothing
    End Function

    Private Shared Function Envelope(ByVal writeBody As Action(Of XmlWriter)) As Byte()
        Dim stream As New MemoryStream()
        Dim settings As New XmlWriterSettings()
        settings.Encoding = New UTF8Encoding(False)
        Using w = XmlWriter.Create(stream, settings)
            w.WriteStartDocument()
            w.WriteStartElement("soap", "Envelope", SoapNs)
            w.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            w.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
            w.WriteStartElement("soap", "Body", SoapNs)
            writeBody(w)
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndDocument()
        End Using
        Return stream.ToArray()
    End Function

    Private Shared Sub WriteFault(ByVal w As XmlWriter, ByVal message As String)
        w.WriteStartElement("soap", "Fault", SoapNs)
        w.WriteElementString("faultcode", "", "soap:Server")
        w.WriteElementString("faultstring", "", message)
        w.WriteEndElement()
    End Sub

    ' Works out the answer to one request element and writes <opResponse><opResult>..</opResult></opResponse>.
    Private Sub Answer(ByVal request As XmlElement, ByVal baseUri As Uri, ByVal w As XmlWriter)
        Dim op = request.LocalName
        If request.NamespaceURI <> Ns Then Throw New InvalidOperationException("Unknown operation: " & request.Name)
        Dim result As Object = Nothing
        Dim section = Array.IndexOf(SectionOps, op)
        If section >= 0 Then
            result = ReadSection(section)
        Else
            Select Case op
                Case "getNews"
                    result = ReadAllSections()
                Case "ping"
                    result = "pong"
                Case "isMinVersion"
                    result = XmlConvert.ToDouble(Param(request, "inVersion")) >= Double.Parse(Setting("minVersion"), CultureInfo.InvariantCulture)
                Case "getVersion"
                    result = Setting("version")
                Case "getLatestVersionURL"
                    result = Resolve(baseUri, Setting("updateFile"))
                Case "byPass"
                    result = Boolean.Parse(Setting("byPass"))
                Case "getFromMarket"
                    result = Boolean.Parse(Setting("fromMarket"))
                Case "registerDevice"
                    Dim line = Param(request, "deviceGUID") & vbTab & Param(request, "deviceModel") & vbTab & Param(request, "deviceVer") & Environment.NewLine
                    SyncLock _devicesLock
                        File.AppendAllText(Path.Combine(_dataFolder, "devices.txt"), line)
                    End SyncLock
                Case "getStory"
                    result = ReadStory(Param(request, "stNEWSURL"), baseUri)
                Case Else
                    Throw New InvalidOperationException("Unknown operation: " & op)
            End Select
        End If

        w.WriteStartElement(op & "Response", Ns)
        If op <> "registerDevice" Then
            w.WriteStartElement(op & "Result", Ns)
            If TypeOf result Is DataSet Then
                Dim data = DirectCast(result, DataSet)
                data.WriteXmlSchema(w)
                data.WriteXml(w, XmlWriteMode.DiffGram)
            ElseIf TypeOf result Is Boolean Then
                w.WriteString(XmlConvert.ToString(DirectCast(result, Boolean)))
            Else
                w.WriteString(DirectCast(result, String))
            End If
            w.WriteEndElement()
        End If
        w.WriteEndElement()
    End Sub

    ' The text of the request's parameter element, "" when it is missing.
    Private Shared Function Param(ByVal request As XmlElement, ByVal name As String) As String
        For Each node As XmlNode In request.ChildNodes
            If node.LocalName = name Then Return node.InnerText
        Next
        Return ""
    End Function

    ' One value of service.txt (key=value lines).
    Private Function Setting(ByVal key As String) As String
        For Each line In File.ReadAllLines(Path.Combine(_dataFolder, "service.txt"))
            Dim eq = line.IndexOf("="c)
            If eq > 0 AndAlso line.Substring(0, eq).Trim() = key Then Return line.Substring(eq + 1).Trim()
        Next
        Throw New InvalidOperationException("service.txt has no " & key)
    End Function

    ' A relative address becomes an address on this service; an absolute one is left as it is.
    Private Shared Function Resolve(ByVal baseUri As Uri, ByVal address As String) As String
        If address.Contains("://") Then Return address
        Return baseUri.ToString() & address.TrimStart("/"c)
    End Function

    Private Function ReadSection(ByVal index As Integer) As DataSet
        Dim data As New DataSet()
        data.ReadXml(Path.Combine(_dataFolder, "sections", index.ToString(CultureInfo.InvariantCulture) & ".xml"))
        Return data
    End Function

    Private Function ReadAllSections() As DataSet
        Dim all As New DataSet()
        For i = 0 To SectionNames.Length - 1
            Dim section = ReadSection(i)
            Dim table = If(section.Tables.Count > 0, section.Tables(0).Copy(), New DataTable())
            table.TableName = SectionNames(i)
            all.Tables.Add(table)
        Next
        Return all
    End Function

    Private Function ReadStory(ByVal newsUrl As String, ByVal baseUri As Uri) As DataSet
        Dim name = newsUrl.Substring(newsUrl.LastIndexOf("/"c) + 1).Replace(".html", "")
        Dim data As New DataSet()
        data.ReadXml(Path.Combine(_dataFolder, "stories", name & ".xml"))
        Dim first = data.Tables(0).Rows(0)
        Dim img = DirectCast(first("storyImg"), String)
        If img <> "" Then first("storyImg") = Resolve(baseUri, img)
        data.AcceptChanges()
        Return data
    End Function
End Class
