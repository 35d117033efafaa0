' Stand-in for the PrintPage1 licence and version web service (PP1Service, an ASMX SOAP 1.1
' service at /WebServices/PP1WebService.asmx, namespace http://tempuri.org/), served on
' 127.0.0.1 with System.Net.HttpListener for the add-in's proxy PrintJust1.PP1WebService.PP1Service.
' As a licence server stand-in it always refuses: PP1LicenceStatusWithVersionNumber answers "F"
' (not licensed) and RemoveUserLicence finds no licence. CurrentVersion answers the version given
' on the command line.
'
' Usage: PP1Service.exe <port> <current version>     e.g. mono PP1Service.exe 8731 3.1.0.0
' Prints one line when listening, then one line per call; runs until stopped.

Namespace PP1Service

    Module Program

        Private Const SERVICE_PATH As String = "/WebServices/PP1WebService.asmx"
        Private ReadOnly SoapNamespace As System.Xml.Linq.XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Private ReadOnly ServiceNamespace As System.Xml.Linq.XNamespace = "http://tempuri.org/"
        Private CurrentVersion As String

        Function Main(ByVal args As String()) As Integer
            Dim port As Integer
            If args.Length <> 2 OrElse Not Integer.TryParse(args(0), port) Then
                Console.Error.WriteLine("Usage: PP1Service.exe <port> <current version>   e.g. PP1Service.exe 8731 3.1.0.0")
                Return 2
            End If
            CurrentVersion = args(1)

            Dim listener As New System.Net.HttpListener()
            listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
            listener.Start()
            Console.WriteLine("PP1Service listening on http://127.0.0.1:{0}{1} (current version {2})", port, SERVICE_PATH, CurrentVersion)
            Console.Out.Flush()

            Do
                Dim context As System.Net.HttpListenerContext = listener.GetContext()
                Try
                    Answer(context)
                Catch ex As Exception
                    Console.WriteLine("Error answering {0}: {1}", context.Request.Url, ex.Message)
                    Console.Out.Flush()
                    context.Response.Abort()
                End Try
            Loop
        End Function

        Private Sub Answer(ByVal context As System.Net.HttpListenerContext)
            Dim request As System.Net.HttpListenerRequest = context.Request
            If Not String.Equals(request.Url.AbsolutePath, SERVICE_PATH, StringComparison.OrdinalIgnoreCase) Then
                Reply(context, 404, "text/plain; charset=utf-8", "Not found: " & request.Url.AbsolutePath)
                Return
            End If
            ' A GET of the .asmx path gets a 405 here, unlike an ASP.NET ASMX service, which by
            ' default answers such a GET with its HTML help page describing the service's
            ' operations.
            If request.HttpMethod <> "POST" Then
                Reply(context, 405, "text/plain; charset=utf-8", "SOAP 1.1 requests only (POST)")
                Return
            End If

            Dim envelope As System.Xml.Linq.XDocument
            Using reader As New System.IO.StreamReader(request.InputStream, System.Text.Encoding.UTF8)
                envelope = System.Xml.Linq.XDocument.Parse(reader.ReadToEnd())
            End Using
            Dim body As System.Xml.Linq.XElement = envelope.Root.Element(SoapNamespace + "Body")
            Dim operation As System.Xml.Linq.XElement = If(body Is Nothing, Nothing, body.Elements().FirstOrDefault())
            Dim soapAction As String = If(request.Headers("SOAPAction"), "").Trim(""""c)

            If operation Is Nothing OrElse operation.Name.Namespace <> ServiceNamespace _
                    OrElse soapAction <> ServiceNamespace.NamespaceName & operation.Name.LocalName Then
                Fault(context, "soap:Client", "Server did not recognize the value of HTTP Header SOAPAction: " & soapAction & ".")
                Return
            End If

            Dim result As String
            Select Case operation.Name.LocalName
                Case "PP1LicenceStatusWithVersionNumber"
                    ' Not licensed.
                    result = "F"
                Case "RemoveUserLicence"
                    result = String.Format("No licence registration was found for {0} ({1}).",
                                           Parameter(operation, "EmailAddress"), Parameter(operation, "ProductCode"))
                Case "CurrentVersion"
                    result = CurrentVersion
                Case Else
                    Fault(context, "soap:Client", "Server did not recognize the value of HTTP Header SOAPAction: " & soapAction & ".")
                    Return
            End Select

            Console.WriteLine("{0}({1}) -> {2}", operation.Name.LocalName,
                              String.Join(", ", operation.Elements().Select(Function(e) e.Name.LocalName & "=" & e.Value)), result)
            Console.Out.Flush()

            Dim response As New System.Xml.Linq.XDocument(
                New System.Xml.Linq.XElement(SoapNamespace + "Envelope",
                    New System.Xml.Linq.XAttribute(System.Xml.Linq.XNamespace.Xmlns + "soap", SoapNamespace.NamespaceName),
                    New System.Xml.Linq.XElement(SoapNamespace + "Body",
                        New System.Xml.Linq.XElement(ServiceNamespace + (operation.Name.LocalName & "Response"),
                            New System.Xml.Linq.XElement(ServiceNamespace + (operation.Name.LocalName & "Result"), result)))))
            Reply(context, 200, "text/xml; charset=utf-8", "<?xml version=""1.0"" encoding=""utf-8""?>" & response.ToString(System.Xml.Linq.SaveOptions.DisableFormatting))
        End Sub

        Private Function Parameter(ByVal operation As System.Xml.Linq.XElement, ByVal name As String) As String
            Dim element As System.Xml.Linq.XElement = operation.Element(ServiceNamespace + name)
            Return If(element Is Nothing, "", element.Value)
        End Function

        Private Sub Fault(ByVal context As System.Net.HttpListenerContext, ByVal code As String, ByVal message As String)
            Console.WriteLine("Fault: " & message)
            Console.Out.Flush()
            Dim response As New System.Xml.Linq.XDocument(
                New System.Xml.Linq.XElement(SoapNamespace + "Envelope",
                    New System.Xml.Linq.XAttribute(System.Xml.Linq.XNamespace.Xmlns + "soap", SoapNamespace.NamespaceName),
                    New System.Xml.Linq.XElement(SoapNamespace + "Body",
                        New System.Xml.Linq.XElement(SoapNamespace + "Fault",
                            New System.Xml.Linq.XElement("faultcode", code),
                            New System.Xml.Linq.XElement("faultstring", message)))))
            Reply(context, 500, "text/xml; charset=utf-8", "<?xml version=""1.0"" encoding=""utf-8""?>" & response.ToString(System.Xml.Linq.SaveOptions.DisableFormatting))
        End Sub

        Private Sub Reply(ByVal context As System.Net.HttpListenerContext, ByVal status As Integer, ByVal contentType As String, ByVal text As String)
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
            context.Response.StatusCode = status
            context.Response.ContentType = contentType
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.OutputStream.Close()
        End Sub

    End Module

End Namespace
