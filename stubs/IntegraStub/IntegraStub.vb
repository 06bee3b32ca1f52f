' Stand-in for the integration web service (the .asmx SOAP 1.1 service with the operation processar).
' It parses the xml it receives and answers it inside a <retorno> element, or with a SOAP Fault.
Imports System.Net
Imports System.Xml.Linq

Public Module IntegraStub
    ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    ReadOnly Tempuri As XNamespace = "http://tempuri.org/"

    Sub Main(ByVal args As String())
        Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8080/smartweb/teste/integra.asmx/")
        Start(prefix)
        Console.WriteLine("Servico de integracao em " & prefix)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Listens on the prefix (it must end in "/") and serves each request on a background thread
    ''' until the listener is stopped.
    ''' </summary>
    Public Function Start(ByVal prefix As String) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add(prefix)
        listener.Start()
        Dim worker As New Threading.Thread(Sub() Serve(listener))
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As HttpListener)
        Do
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Dim body As XElement
            Try
                body = New XElement(Tempuri + "processarResponse", New XElement(Tempuri + "processarResult", Processar(context.Request)))
            Catch ex As Exception
                context.Response.StatusCode = 500
                body = New XElement(Soap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", ex.Message))
            End Try
            Dim envelope As New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap), New XElement(Soap + "Body", body))
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(envelope.ToString(SaveOptions.DisableFormatting))
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Processar(ByVal request As HttpListenerRequest) As String
        Dim action As String = If(request.Headers("SOAPAction"), "").Trim(""""c)
        If action <> "http://tempuri.org/processar" Then Throw New ArgumentException("SOAPAction desconhecida: " & action)
        Dim envelope As XDocument
        Using reader As New IO.StreamReader(request.InputStream, request.ContentEncoding)
            envelope = XDocument.Load(reader)
        End Using
        Dim xml As XElement = envelope.Root.Element(Soap + "Body")?.Element(Tempuri + "processar")?.Element(Tempuri + "xml")
        If xml Is Nothing OrElse xml.Value.Trim() = "" Then Throw New ArgumentException("O parametro xml esta ausente ou vazio.")
        Dim document As XDocument
        Try
            document = XDocument.Parse(xml.Value)
        Catch ex As Xml.XmlException
            Throw New ArgumentException("O xml recebido e invalido: " & ex.Message)
        End Try
        Return New XElement("retorno", document.Root).ToString(SaveOptions.DisableFormatting)
    End Function
End Module
