' Stand-in for the Belrozo document server, which can't be had here. It answers, on
' http://127.0.0.1:PORT/ only, what the add-in (RaldaRia) and its library (GaltaRio) call: the ASMX
' services under /belrozoservices/internal/ (SOAP 1.1, document/literal wrapped, dispatched by
' SOAPAction), the WCF services under /belrozoapiinternal/ (basicHttpBinding: SOAP 1.1 text) and the
' pages the add-in's forms open. Its data comes from seed.xml beside the program and then changes in
' memory with each call; nothing is written back.
'
'   mono BelrozoServer.exe PORT
Imports System.Text

Public Module Program

    Public Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Public Function Main(args As String()) As Integer
        Dim port As Integer
        If args.Length < 1 OrElse Not Integer.TryParse(args(0), port) OrElse port < 1 OrElse port > 65535 Then
            Console.Error.WriteLine("usage: mono BelrozoServer.exe PORT")
            Return 2
        End If
        Store.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"))
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        Try
            listener.Start()
        Catch ex As Exception ' HttpListenerException; under Mono a SocketException
            Console.Error.WriteLine("Cannot listen on port {0}: {1}", port, ex.Message)
            Return 1
        End Try
        Console.WriteLine("Belrozo stand-in listening on http://127.0.0.1:{0}/", port)
        ' One request at a time, so the data needs no locks.
        Do
            Dim ctx = listener.GetContext()
            Try
                Handle(ctx)
            Catch ex As Exception
                Console.Error.WriteLine("{0} {1}: {2}", ctx.Request.HttpMethod, ctx.Request.RawUrl, ex)
                Try
                    Send(ctx, 500, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes(ex.Message))
                Catch
                End Try
            End Try
        Loop
    End Function

    Private Sub Handle(ctx As HttpListenerContext)
        Dim urlPath = ctx.Request.Url.AbsolutePath.ToLowerInvariant()
        Dim name = urlPath.Substring(urlPath.LastIndexOf("/"c) + 1)
        If urlPath.StartsWith("/belrozoservices/internal/") AndAlso name.EndsWith(".asmx") AndAlso ctx.Request.HttpMethod = "POST" Then
            Dim body = ReadBody(ctx)
            Asmx.Handle(ctx, name.Substring(0, name.Length - 5), SoapOperation(ctx), body)
        ElseIf urlPath.StartsWith("/belrozoapiinternal/") AndAlso name.EndsWith(".svc") AndAlso ctx.Request.HttpMethod = "POST" Then
            Dim body = ReadBody(ctx)
            Wcf.Handle(ctx, name.Substring(0, name.Length - 4), SoapOperation(ctx), body)
        ElseIf Not Pages.Handle(ctx, urlPath) Then
            Send(ctx, 404, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes("Not found: " & ctx.Request.Url.AbsolutePath))
        End If
    End Sub

    ''' <summary>The first element of the SOAP body: the wrapper named after the operation.</summary>
    Private Function ReadBody(ctx As HttpListenerContext) As XElement
        Dim doc = XDocument.Load(ctx.Request.InputStream)
        Return doc.Root.Elements().First(Function(e) e.Name.LocalName = "Body").Elements().FirstOrDefault()
    End Function

    ''' <summary>The operation named by the SOAPAction header (its last segment).</summary>
    Private Function SoapOperation(ctx As HttpListenerContext) As String
        Dim soapAction = If(ctx.Request.Headers("SOAPAction"), "").Trim().Trim(""""c)
        Return soapAction.Substring(soapAction.LastIndexOf("/"c) + 1)
    End Function

    Public Sub Send(ctx As HttpListenerContext, status As Integer, contentType As String, data As Byte())
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
        ctx.Response.OutputStream.Close()
    End Sub

    ''' <summary>
    ''' Sends a SOAP 1.1 envelope whose body is written by <paramref name="writeBody"/> (HTTP 500 for
    ''' a fault, as ASMX and WCF answer one).
    ''' </summary>
    Public Sub SendSoap(ctx As HttpListenerContext, prefix As String, writeBody As Action(Of XmlWriter), Optional status As Integer = 200)
        Using ms As New MemoryStream()
            Using w = XmlWriter.Create(ms, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
                w.WriteStartDocument()
                w.WriteStartElement(prefix, "Envelope", SoapNs)
                w.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
                w.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
                w.WriteStartElement(prefix, "Body", SoapNs)
                writeBody(w)
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
            Send(ctx, status, "text/xml; charset=utf-8", ms.ToArray())
        End Using
    End Sub

    ''' <summary>The wrapped answer: OpResponse/OpResult holding the value (a DataSet as schema plus diffgram).</summary>
    Public Sub SendResult(ctx As HttpListenerContext, prefix As String, ns As String, op As String, value As Object)
        SendSoap(ctx, prefix,
            Sub(w)
                w.WriteStartElement(op & "Response", ns)
                w.WriteStartElement(op & "Result", ns)
                If TypeOf value Is DataSet Then
                    Dim ds = DirectCast(value, DataSet)
                    ds.AcceptChanges()
                    ds.WriteXmlSchema(w)
                    ds.WriteXml(w, XmlWriteMode.DiffGram)
                ElseIf TypeOf value Is Boolean Then
                    w.WriteString(If(CBool(value), "true", "false"))
                Else
                    w.WriteString(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                End If
                w.WriteEndElement()
                w.WriteEndElement()
            End Sub)
    End Sub

    ''' <summary>A SOAP 1.1 fault; <paramref name="writeDetail"/> writes the detail's content, if any.</summary>
    Public Sub SendFault(ctx As HttpListenerContext, prefix As String, code As String, message As String, Optional writeDetail As Action(Of XmlWriter) = Nothing)
        SendSoap(ctx, prefix,
            Sub(w)
                w.WriteStartElement(prefix, "Fault", SoapNs)
                w.WriteStartElement("faultcode")
                w.WriteQualifiedName(code, SoapNs)
                w.WriteEndElement()
                w.WriteElementString("faultstring", message)
                If writeDetail IsNot Nothing Then
                    w.WriteStartElement("detail")
                    writeDetail(w)
                    w.WriteEndElement()
                End If
                w.WriteEndElement()
            End Sub, 500)
    End Sub

    ' ---- Reading the parameters of a wrapped request, by element name ----

    Public Function Arg(parent As XElement, name As String) As String
        Dim e = parent?.Elements().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, name, StringComparison.OrdinalIgnoreCase))
        If e Is Nothing OrElse e.Attributes().Any(Function(a) a.Name.LocalName = "nil" AndAlso a.Value = "true") Then Return Nothing
        Return e.Value
    End Function

    Public Function ArgElement(parent As XElement, name As String) As XElement
        Return parent?.Elements().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function ArgBool(parent As XElement, name As String) As Boolean
        Dim v = Arg(parent, name)
        Return v IsNot Nothing AndAlso (v.Trim() = "1" OrElse v.Trim().ToLowerInvariant() = "true")
    End Function

    Public Function ArgInt(parent As XElement, name As String) As Integer
        Dim v As Integer
        Integer.TryParse(Arg(parent, name), v)
        Return v
    End Function

    Public Function ArgBytes(parent As XElement, name As String) As Byte()
        Dim v = Arg(parent, name)
        Return If(String.IsNullOrEmpty(v), New Byte() {}, Convert.FromBase64String(v))
    End Function

End Module
