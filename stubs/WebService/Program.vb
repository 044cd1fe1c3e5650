' Stands in for the SOAP web service behind Common.WebReference.WS_DRAVADEX_DEH: settings, the HTTP
' listener on 127.0.0.1, and the SOAP 1.1 envelopes (document/literal, wrapped, namespace
' http://tempuri.org/) of the calls the program makes.
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Xml.Serialization

Public Module Program
    Public Const Ns As String = "http://tempuri.org/"
    Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Const XsiNs As String = "http://www.w3.org/2001/XMLSchema-instance"
    Public ReadOnly Cfg As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Settings: --settings file (key=value lines), then --name value overrides.</summary>
    Function Main(args As String()) As Integer
        For i = 0 To args.Length - 2 Step 2
            Dim k = args(i).TrimStart("-"c)
            If k.Equals("settings", StringComparison.OrdinalIgnoreCase) Then
                For Each line In File.ReadAllLines(args(i + 1))
                    Dim p = line.IndexOf("="c)
                    If p > 0 AndAlso Not line.TrimStart().StartsWith("#") Then Cfg(line.Substring(0, p).Trim()) = line.Substring(p + 1).Trim()
                Next
            Else
                Cfg(k) = args(i + 1)
            End If
        Next
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & Cfg("port") & "/")
        listener.Start()
        Console.WriteLine("WEBSERVICE READY http://127.0.0.1:" & Cfg("port") & "/ database=" & Cfg("database"))
        Console.Out.Flush()
        Do
            Dim ctx = listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Handle(ctx))
        Loop
    End Function

    ''' <summary>One request: the method is the Body's first element; its answer goes back as
    ''' &lt;MethodResponse&gt;&lt;MethodResult&gt;, or as a SOAP fault when the call can't be served.</summary>
    Sub Handle(ctx As HttpListenerContext)
        Dim method = "", result As Object = Nothing, type As Type = Nothing, fault As String = Nothing
        Try
            Dim doc As New XmlDocument()
            doc.Load(ctx.Request.InputStream)
            Dim nsm As New XmlNamespaceManager(doc.NameTable)
            nsm.AddNamespace("s", SoapNs)
            Dim call1 = CType(doc.SelectSingleNode("/s:Envelope/s:Body/*", nsm), XmlElement)
            method = call1.LocalName
            result = Service.Invoke(method, call1, type)
        Catch ex As Exception
            fault = ex.Message
            Console.WriteLine(method & ": " & ex.ToString())
        End Try
        Try
            Dim ms As New MemoryStream()
            Using w = XmlWriter.Create(ms, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
                w.WriteStartElement("soap", "Envelope", SoapNs)
                w.WriteAttributeString("xmlns", "xsi", Nothing, XsiNs)
                w.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
                w.WriteStartElement("soap", "Body", SoapNs)
                If fault Is Nothing Then
                    w.WriteStartElement(method & "Response", Ns)
                    Dim names As New XmlSerializerNamespaces()
                    names.Add("", Ns)
                    Serializer(type, method & "Result").Serialize(w, result, names)
                    w.WriteEndElement()
                Else
                    w.WriteStartElement("soap", "Fault", SoapNs)
                    w.WriteElementString("faultcode", "soap:Server")
                    w.WriteElementString("faultstring", fault)
                    w.WriteEndElement()
                End If
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
            ctx.Response.StatusCode = If(fault Is Nothing, 200, 500)
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.ContentLength64 = ms.Length
            ctx.Response.OutputStream.Write(ms.ToArray(), 0, CInt(ms.Length))
            ctx.Response.Close()
        Catch ex As Exception
            Console.WriteLine(method & ": " & ex.ToString())
            ctx.Response.Abort()
        End Try
    End Sub

    Function Serializer(type As Type, name As String) As XmlSerializer
        Return New XmlSerializer(type, New XmlRootAttribute(name) With {.Namespace = Ns})
    End Function

    ''' <summary>Argument name of the call: a string, or, when the client typed it (Object,
    ''' Object(), DataSet parameters), the value XmlSerializer reads back; Nothing when absent or nil.</summary>
    Public Function Arg(call1 As XmlElement, name As String) As Object
        Dim e = call1(name, Ns)
        If e Is Nothing OrElse e.GetAttribute("nil", XsiNs) = "true" Then Return Nothing
        Dim t As Type = Nothing
        If e.HasAttribute("type", XsiNs) Then t = GetType(Object)
        If name = "pFIELD_ARRAY" OrElse name = "pVALUE_ARRAY" Then t = GetType(Object())
        If name = "custDS" Then t = GetType(DataSet)
        If t Is Nothing Then Return e.InnerText
        ' Read on its own, with the envelope's prefixes declared on it, as the client wrote it.
        Dim copy = CType(New XmlDocument().ImportNode(e, True), XmlElement)
        copy.SetAttribute("xmlns:xsi", XsiNs)
        copy.SetAttribute("xmlns:xsd", "http://www.w3.org/2001/XMLSchema")
        Return Serializer(t, name).Deserialize(New XmlTextReader(New StringReader(copy.OuterXml)))
    End Function
End Module
