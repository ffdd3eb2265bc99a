' Stand-in for the central Mitenia and MNB web services, for running the project here: the SOAP 1.1
' document/literal envelope, parameters and results as System.Web.Services proxies read and write
' them (a DataSet travels as its xs:schema followed by its diffgram).
Module Soap
    Public Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const XsdNs As String = "http://www.w3.org/2001/XMLSchema"
    Private Const XsiNs As String = "http://www.w3.org/2001/XMLSchema-instance"

    Public Sub Serve(ByVal ctx As HttpListenerContext)
        Dim doc As New XmlDocument
        doc.Load(ctx.Request.InputStream)
        Dim nsm As New XmlNamespaceManager(doc.NameTable)
        nsm.AddNamespace("soap", SoapNs)
        Dim body As XmlNode = doc.SelectSingleNode("/soap:Envelope/soap:Body", nsm)
        Dim request As XmlElement = Nothing
        If Not IsNothing(body) Then
            For Each n As XmlNode In body.ChildNodes
                If n.NodeType = XmlNodeType.Element Then request = n : Exit For
            Next
        End If
        If IsNothing(request) Then
            Fault(ctx, "Client", "No SOAP 1.1 body element.")
            Return
        End If

        ' Service and method are picked only by the body element's namespace and local name, and
        ' the SOAPAction header is never read, whereas ASMX by default routes a call by that
        ' header.
        Dim method As String = request.LocalName, ns As String = request.NamespaceURI
        Dim result As Object
        Try
            Dim r As New SoapRequest(ctx, request)
            If ns = Mitenia.Ns Then
                result = Mitenia.Invoke(method, r)
            ElseIf ns = Mnb.Ns Then
                result = Mnb.Invoke(method, r)
            Else
                Throw New NotSupportedException("No service with namespace " & ns)
            End If
        Catch ex As Exception
            Console.Error.WriteLine(method & ": " & ex.ToString)
            Fault(ctx, "Server", ex.Message)
            Return
        End Try

        Dim ms As New MemoryStream
        Dim w As XmlWriter = XmlWriter.Create(ms, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
        w.WriteStartDocument()
        w.WriteStartElement("soap", "Envelope", SoapNs)
        w.WriteAttributeString("xmlns", "xsi", Nothing, XsiNs)
        w.WriteAttributeString("xmlns", "xsd", Nothing, XsdNs)
        w.WriteStartElement("soap", "Body", SoapNs)
        w.WriteStartElement(method & "Response", ns)
        If Not IsNothing(result) Then
            w.WriteStartElement(method & "Result", ns)
            WriteValue(w, result)
            w.WriteEndElement()
        End If
        w.WriteEndElement()
        w.WriteEndElement()
        w.WriteEndElement()
        w.WriteEndDocument()
        w.Close()
        Send(ctx, 200, ms.ToArray)
    End Sub

    Private Sub WriteValue(ByVal w As XmlWriter, ByVal value As Object)
        If TypeOf value Is DataSet Then
            Dim ds As DataSet = value
            ds.WriteXmlSchema(w)
            ds.WriteXml(w, XmlWriteMode.DiffGram)
        ElseIf TypeOf value Is Byte() Then
            w.WriteString(Convert.ToBase64String(value))
        ElseIf TypeOf value Is Boolean Then
            w.WriteString(XmlConvert.ToString(CBool(value)))
        ElseIf TypeOf value Is Date Then
            w.WriteString(XmlConvert.ToString(CDate(value), XmlDateTimeSerializationMode.RoundtripKind))
        ElseIf TypeOf value Is Integer Then
            w.WriteString(XmlConvert.ToString(CInt(value)))
        Else
            w.WriteString(value.ToString)
        End If
    End Sub

    ''' <summary>
    ''' The fault holds only faultcode and faultstring, with the bare exception message; ASMX also
    ''' writes a detail element and wraps a server exception in its own "Server was unable to
    ''' process request" text.
    ''' </summary>
    Private Sub Fault(ByVal ctx As HttpListenerContext, ByVal code As String, ByVal text As String)
        Dim ms As New MemoryStream
        Dim w As XmlWriter = XmlWriter.Create(ms, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
        w.WriteStartDocument()
        w.WriteStartElement("soap", "Envelope", SoapNs)
        w.WriteStartElement("soap", "Body", SoapNs)
        w.WriteStartElement("soap", "Fault", SoapNs)
        w.WriteElementString("faultcode", "soap:" & code)
        w.WriteElementString("faultstring", text)
        w.WriteEndElement()
        w.WriteEndElement()
        w.WriteEndElement()
        w.WriteEndDocument()
        w.Close()
        Send(ctx, 500, ms.ToArray)
    End Sub

    Private Sub Send(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal data() As Byte)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
        ctx.Response.OutputStream.Close()
    End Sub

    ' Reads a DataSet parameter: the xs:schema and the diffgram inside the parameter element.
    Public Function ReadDataSet(ByVal el As XmlElement) As DataSet
        Dim ds As New DataSet
        Dim schema As XmlElement = Nothing, diffgram As XmlElement = Nothing
        For Each n As XmlNode In el.ChildNodes
            If n.NodeType <> XmlNodeType.Element Then Continue For
            If n.LocalName = "schema" AndAlso n.NamespaceURI = XsdNs Then schema = n
            If n.LocalName = "diffgram" Then diffgram = n
        Next
        If Not IsNothing(schema) Then ds.ReadXmlSchema(New XmlNodeReader(schema))
        If Not IsNothing(diffgram) Then
            If Not IsNothing(schema) Then
                ds.ReadXml(New XmlNodeReader(diffgram), XmlReadMode.DiffGram)
            ElseIf Not IsNothing(diffgram.FirstChild) Then
                ds.ReadXml(New XmlNodeReader(diffgram.FirstChild), XmlReadMode.InferSchema)
            End If
        End If
        Return ds
    End Function
End Module

' The parameters of one call, read by the element names the proxy gives them.
Public Class SoapRequest
    Public ReadOnly Context As HttpListenerContext
    Private ReadOnly el As XmlElement

    Public Sub New(ByVal ctx As HttpListenerContext, ByVal requestElement As XmlElement)
        Context = ctx
        el = requestElement
    End Sub

    Public Function Node(ByVal name As String) As XmlElement
        For Each n As XmlNode In el.ChildNodes
            If n.NodeType = XmlNodeType.Element AndAlso n.LocalName = name Then
                If CType(n, XmlElement).GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance") = "true" Then Return Nothing
                Return n
            End If
        Next
        Return Nothing
    End Function

    Public Function Str(ByVal name As String) As String
        Dim n As XmlElement = Node(name)
        If IsNothing(n) Then Return Nothing
        Return n.InnerText
    End Function

    ''' <summary>
    ''' A missing or nil parameter makes XmlConvert throw here (also in Bool and DateVal), so the
    ''' call ends as a Server fault, while ASMX gives the web method the type's default, such as 0
    ''' or False.
    ''' </summary>
    Public Function Int(ByVal name As String) As Integer
        Return XmlConvert.ToInt32(Str(name))
    End Function

    Public Function Bool(ByVal name As String) As Boolean
        Return XmlConvert.ToBoolean(Str(name))
    End Function

    Public Function DateVal(ByVal name As String) As Date
        Return XmlConvert.ToDateTime(Str(name), XmlDateTimeSerializationMode.RoundtripKind)
    End Function

    Public Function Bytes(ByVal name As String) As Byte()
        Dim s As String = Str(name)
        If IsNothing(s) Then Return Nothing
        Return Convert.FromBase64String(s)
    End Function

    Public Function StrArray(ByVal name As String) As String()
        Dim n As XmlElement = Node(name)
        Dim l As New List(Of String)
        If Not IsNothing(n) Then
            For Each c As XmlNode In n.ChildNodes
                If c.NodeType = XmlNodeType.Element Then l.Add(c.InnerText)
            Next
        End If
        Return l.ToArray
    End Function

    Public Function DataSetVal(ByVal name As String) As DataSet
        Dim n As XmlElement = Node(name)
        If IsNothing(n) Then Return Nothing
        Return Soap.ReadDataSet(n)
    End Function

    Public Function Cookie(ByVal name As String) As String
        Dim c As Cookie = Context.Request.Cookies(name)
        If IsNothing(c) Then Return Nothing
        Return c.Value
    End Function
End Class
