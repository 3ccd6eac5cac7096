' Stand-in for the vendor's usage-log and promotion web service (the SOAP service that the
' program's client svcBRALEREL.services calls), which can't be had. A small SOAP 1.1 server on
' 127.0.0.1 that answers LogStartup, GetPa81Promotion, GetPa82Promotion and GetLatestVersion from
' ServiceData.xml beside it, and appends each LogStartup to startups.log beside it.
' Start: mono ServiceStandIn.exe [port]   (default 8731, the port of ServicesUrl in App.config)
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml.Linq

''' <summary>
''' Serves SOAP calls one at a time in a single loop. Main hands each request to Answer, which
''' parses the envelope and picks the operation by the local name of the first Body element. For
''' each lookup it reads ServiceData.xml again, then wraps the child elements of the first matching
''' record in a Response element. An exception thrown while answering becomes a 500 reply carrying a
''' SOAP Fault with the exception's message.
''' </summary>
Module ServiceStandIn

    Private ReadOnly SoapNs As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly ServiceNs As XNamespace = "http://www.softvendor.example/"
    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8731)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Service stand-in on http://127.0.0.1:{0}/services.asmx", port)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                Reply(context, 500, Envelope(New XElement(SoapNs + "Fault",
                                                         New XElement("faultcode", "soap:Server"),
                                                         New XElement("faultstring", ex.Message))))
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' A GET (the program's connection check) gets a short page; a POST is one SOAP call.
    ''' </summary>
    Private Sub Answer(ByVal context As HttpListenerContext)
        If context.Request.HttpMethod <> "POST" Then
            Reply(context, 200, "<html><body>Service stand-in</body></html>", "text/html")
            Exit Sub
        End If

        Dim request As XDocument
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            request = XDocument.Parse(reader.ReadToEnd())
        End Using
        Dim oCall As XElement = request.Root.Element(SoapNs + "Body").Elements().First()
        Dim sName As String = oCall.Name.LocalName
        Dim oResult As XElement = Nothing

        Select Case sName
            Case "LogStartup"
                File.AppendAllText(Path.Combine(Folder, "startups.log"),
                                   String.Join(vbTab, Now.ToString("s"), Arg(oCall, "pVersion"), Arg(oCall, "pLicensed"),
                                               context.Request.RemoteEndPoint.Address.ToString()) & Environment.NewLine)
            Case "GetLatestVersion"
                Dim bIncludeBeta As Boolean = Xml.XmlConvert.ToBoolean(Arg(oCall, "pIncludeBeta"))
                oResult = (From v In Data().Elements("Version")
                           Where v.Element("Product").Value = Arg(oCall, "pProductCode") AndAlso
                                 (bIncludeBeta OrElse Not CBool(v.Element("Beta")))
                           Order By CInt(v.Element("Major")) Descending, CInt(v.Element("Minor")) Descending,
                                    CInt(v.Element("Revision")) Descending).FirstOrDefault()
            Case "GetPa81Promotion", "GetPa82Promotion"
                ' The promotion of this product (Pa81 or Pa82) that runs today.
                Dim sProduct As String = sName.Substring(3, 4)
                oResult = (From p In Data().Elements("Promotion")
                           Where String.Equals(p.Element("Product").Value, sProduct, StringComparison.OrdinalIgnoreCase) AndAlso
                                 CDate(p.Element("StartDate")) <= Now AndAlso Now <= CDate(p.Element("EndDate"))).FirstOrDefault()
            Case Else
                Throw New InvalidOperationException("Unknown operation " & sName)
        End Select

        Dim oResponse As New XElement(ServiceNs + (sName & "Response"))
        If oResult IsNot Nothing Then
            oResponse.Add(New XElement(ServiceNs + (sName & "Result"),
                                       From e In oResult.Elements() Select New XElement(ServiceNs + e.Name.LocalName, e.Value)))
        End If
        Reply(context, 200, Envelope(oResponse))
    End Sub

    Private Function Arg(ByVal oCall As XElement, ByVal sName As String) As String
        Dim e As XElement = oCall.Element(ServiceNs + sName)
        Return If(e Is Nothing, "", e.Value)
    End Function

    ''' <summary>
    ''' Read on each call, so edits to the file take effect without a restart.
    ''' </summary>
    Private Function Data() As XElement
        Return XElement.Load(Path.Combine(Folder, "ServiceData.xml"))
    End Function

    Private Function Envelope(ByVal oBodyContent As XElement) As String
        Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing),
                                 New XElement(SoapNs + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", SoapNs),
                                              New XElement(SoapNs + "Body", oBodyContent)))
        Return doc.Declaration.ToString() & doc.ToString(SaveOptions.DisableFormatting)
    End Function

    Private Sub Reply(ByVal context As HttpListenerContext, ByVal nStatus As Integer, ByVal sText As String,
                      Optional ByVal sContentType As String = "text/xml")
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(sText)
        context.Response.StatusCode = nStatus
        context.Response.ContentType = sContentType & "; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Module
