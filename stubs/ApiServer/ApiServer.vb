' Stand-in for the vendor's server, which can't be had: the SOAP API that ServiceReference1 calls
' (POST <base>Api.asmx) and the pages of the Online tab (GET <base>Web/...), answered from the data
' folder beside this program. Sign-in is a plain check against users.txt, and as a licence server it
' always refuses.

Public Module ApiServer

    Private ReadOnly SoapNamespace As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly ServiceNamespace As XNamespace = "http://obmevik.org/"

    Public Sub Main(args As String())
        Dim baseUrl As String = If(args.Length > 0, args(0), "http://127.0.0.1:8080/Api/3/")
        Start(baseUrl)
        Console.WriteLine(baseUrl)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Listens on the base URL and serves it on a background thread until the listener is stopped.
    ''' </summary>
    Public Function Start(baseUrl As String) As HttpListener
        Dim dataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        Dim listener As New HttpListener
        listener.Prefixes.Add(baseUrl)
        listener.Start()
        Dim serving As New Threading.Thread(Sub() Serve(listener, New Uri(baseUrl).AbsolutePath, dataFolder)) With {.IsBackground = True}
        serving.Start()
        Return listener
    End Function

    Private Sub Serve(listener As HttpListener, basePath As String, dataFolder As String)
        Do While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Try
                Dim relative As String = context.Request.Url.AbsolutePath.Substring(basePath.Length)
                If context.Request.HttpMethod = "POST" And relative = "Api.asmx" Then
                    AnswerSoap(context, dataFolder)
                ElseIf context.Request.HttpMethod = "GET" And relative.StartsWith("Web/") Then
                    AnswerPage(context, relative.Substring(4), dataFolder)
                Else
                    Reply(context, 404, "text/plain", "Not found")
                End If
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
                context.Response.Abort()
            End Try
        Loop
    End Sub

    Private Sub Reply(context As HttpListenerContext, status As Integer, contentType As String, text As String)
        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
        context.Response.StatusCode = status
        context.Response.ContentType = contentType & "; charset=utf-8"
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    ''' <summary>
    ''' Each line of tools.txt is a record "ID|ToolName|ToolVersion|IsCommercial|Description".
    ''' </summary>
    Private Function ReadTools(dataFolder As String) As String()()
        Return File.ReadAllLines(Path.Combine(dataFolder, "tools.txt")).Where(Function(line) line <> "").Select(Function(line) line.Split("|"c)).ToArray()
    End Function

    Private Function IsUser(dataFolder As String, user As String, password As String) As Boolean
        Return File.ReadAllLines(Path.Combine(dataFolder, "users.txt")).Contains(user & "|" & password)
    End Function

    Private Sub AnswerSoap(context As HttpListenerContext, dataFolder As String)
        Dim operation As XElement
        Try
            operation = XDocument.Load(context.Request.InputStream).Root.Element(SoapNamespace + "Body").Elements().First()
        Catch ex As Exception
            SoapFault(context, "The request is not a SOAP message.")
            Return
        End Try
        Dim name As String = operation.Name.LocalName
        If operation.Name.Namespace <> ServiceNamespace Or context.Request.Headers("SOAPAction") <> """" & ServiceNamespace.NamespaceName & name & """" Then
            SoapFault(context, "Unknown operation " & operation.Name.ToString())
            Return
        End If
        Dim P = Function(field As String) CStr(operation.Element(ServiceNamespace + field))
        Dim result As Object = Nothing
        Select Case name
            Case "CheckServer"
                result = If(IsUser(dataFolder, P("P1"), P("P2")), "Correct", "Error")
            Case "GetTools"
                If Not IsUser(dataFolder, P("P1"), P("P2")) Then
                    result = "Unknown User"
                Else
                    Dim tools As String()() = ReadTools(dataFolder)
                    result = If(tools.Length = 0, "Empty list", String.Join("%", tools.Select(Function(tool) String.Join("|", tool))))
                End If
            Case "GetImage"
                Dim image As String = Path.Combine(dataFolder, "images", Path.GetFileName(P("P1") & ".png"))
                If File.Exists(image) Then result = File.ReadAllBytes(image)
            Case "GetInstalation"
                Console.WriteLine("Installation of tool " & P("P3") & " for " & P("P1") & ": computer " & P("P4") & ", CPU " & P("P5") & ", drive " & P("P6") & ", OS " & P("P7") & " " & P("P8") & " " & P("P9") & " " & P("P10") & ", screen " & P("P11") & ", IP " & P("P12"))
                If IsUser(dataFolder, P("P1"), P("P2")) And ReadTools(dataFolder).Any(Function(tool) tool(0) = P("P3")) Then
                    Using zip As New Ionic.Zip.ZipFile, zipped As New MemoryStream
                        zip.AddDirectory(Path.Combine(dataFolder, "tools", P("P3")))
                        zip.Save(zipped)
                        result = zipped.ToArray()
                    End Using
                End If
            Case "GetLicenseIdByToolVersionUser"
                ' A licence server stand-in refuses every request: no licence id, for anyone.
            Case "LaunchedTool", "UninstalledTool"
                Console.WriteLine(name & ": user " & P("P1") & ", tool " & P("P3") & ", computer " & P("P4"))
            Case Else
                SoapFault(context, "Unknown operation " & name)
                Return
        End Select
        Dim response As New XElement(ServiceNamespace + (name & "Response"))
        If TypeOf result Is Byte() Then result = Convert.ToBase64String(result)
        If result IsNot Nothing Then response.Add(New XElement(ServiceNamespace + (name & "Result"), result))
        Reply(context, 200, "text/xml", Envelope(response).ToString())
    End Sub

    Private Function Envelope(content As XElement) As XElement
        Return New XElement(SoapNamespace + "Envelope", New XAttribute(XNamespace.Xmlns + "s", SoapNamespace), New XElement(SoapNamespace + "Body", content))
    End Function

    Private Sub SoapFault(context As HttpListenerContext, message As String)
        Reply(context, 500, "text/xml", Envelope(New XElement(SoapNamespace + "Fault", New XElement("faultcode", "s:Client"), New XElement("faultstring", message))).ToString())
    End Sub

    ''' <summary>
    ''' The pages that MainWindow opens in its Online tab, each with its section's title and the User
    ''' parameter where given.
    ''' </summary>
    Private Sub AnswerPage(context As HttpListenerContext, page As String, dataFolder As String)
        Dim query As Specialized.NameValueCollection = context.Request.QueryString
        Dim title As String
        Dim body As String = ""
        Select Case page
            Case "Default.aspx" : title = "Home"
            Case "UserForum/LastQuestions.aspx" : title = "User Forum: Last Questions"
            Case "Blog/LastPosts.aspx" : title = "Blog: Last Posts"
            Case "Downloads/Sections.aspx" : title = "Downloads"
            Case "Services/List.aspx" : title = "Services"
            Case "AvailableTools/List.aspx"
                title = "Available Tools"
                body = "<ul>" & String.Concat(ReadTools(dataFolder).Select(Function(tool) "<li>" & WebUtility.HtmlEncode(tool(1) & " " & tool(2)) & "</li>")) & "</ul>"
            Case "AvailableTools/Tool.aspx"
                title = query("Name") & " " & query("Version")
                Dim found As String() = ReadTools(dataFolder).FirstOrDefault(Function(tool) tool(1) = query("Name") And tool(2) = query("Version"))
                body = "<p>" & WebUtility.HtmlEncode(If(found Is Nothing, "This tool is not available.", found(4))) & "</p>"
            Case Else
                Reply(context, 404, "text/plain", "Not found")
                Return
        End Select
        If query("User") IsNot Nothing Then body = "<p>User: " & WebUtility.HtmlEncode(query("User")) & "</p>" & body
        Reply(context, 200, "text/html", "<html><head><title>" & WebUtility.HtmlEncode(title) & "</title></head><body><h1>" & WebUtility.HtmlEncode(title) & "</h1>" & body & "</body></html>")
    End Sub

End Module
