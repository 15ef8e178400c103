''' <summary>
''' A stand-in for the licence web service, a server that cannot be had here. It reads each SOAP
''' request that solmera.Service sends and refuses it with a SOAP fault naming the operation and
''' its arguments: it grants no trial code and no licence code, ever.
''' </summary>
Public Module LicenseService

    ''' <summary>
    ''' Serves the prefix given, else http://localhost:8731/, until the process is stopped.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        Dim prefix As String = "http://localhost:8731/"
        If args.Length > 0 Then prefix = args(0)
        Start(prefix)
        Console.WriteLine("Licence service stand-in: refusing every request at " & prefix)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Function Start(ByVal prefix As String) As Net.HttpListener
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add(prefix)
        listener.Start()
        listener.BeginGetContext(AddressOf Answer, listener)
        Return listener
    End Function

    Private Sub Answer(ByVal ar As IAsyncResult)
        Dim listener As Net.HttpListener = ar.AsyncState
        Dim ctx As Net.HttpListenerContext = listener.EndGetContext(ar)
        listener.BeginGetContext(AddressOf Answer, listener)

        Dim reason As String
        Try
            Dim doc As New Xml.XmlDocument
            doc.Load(ctx.Request.InputStream)
            Dim op As Xml.XmlNode = doc.DocumentElement.Item("Body", doc.DocumentElement.NamespaceURI).FirstChild
            Dim args As New List(Of String)
            For Each arg As Xml.XmlNode In op.ChildNodes
                args.Add(arg.LocalName & "=" & arg.InnerText)
            Next
            reason = op.LocalName & "(" & String.Join(", ", args) & ") refused: this licence service grants nothing."
        Catch ex As Exception
            reason = "Not a SOAP request: " & ex.Message
        End Try

        Dim fault As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & _
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault>" & _
            "<faultcode>soap:Client</faultcode><faultstring>" & Security.SecurityElement.Escape(reason) & _
            "</faultstring><detail /></soap:Fault></soap:Body></soap:Envelope>"
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(fault)
        ctx.Response.StatusCode = 500
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub
End Module
