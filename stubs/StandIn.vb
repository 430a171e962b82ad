' Stand-in for every outside host the program talks to, for runs and tests on this machine: the
' program's website and its SOAP web service, the Crossref REST API, the DOI resolver, one
' publisher site, an article server and its file mirrors (one of them behind a captcha). It is an
' HTTP proxy on 127.0.0.1: the program reaches it through the http_proxy environment variable and
' each answer is computed from the request and from works.txt, settings.txt and src/tbl*.txt.
' Start: mono StandIn.exe [port] [settings file] [received file]
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization
Imports System.Xml

''' <summary>
''' Main reads each non-blank line of works.txt as a mode word, a space and a JSON work record, then
''' accepts loopback connections without end and hands each one to the thread pool. Serve handles
''' one exchange per connection: ReadRequest parses the head and body, Dispatch picks a handler by
''' host, and WriteReply sends the reply before the connection is disposed. Works is filled before
''' the listener starts and is only read afterwards. CaptchaCodes and UnlockedFiles change only
''' under a lock on CaptchaCodes, and appends to the received file take a lock on ReceivedFile.
''' Setting rereads the settings file on every call, so edits to that file take effect on the next
''' request. On the captcha host the order of requests matters: fetching securimage_show.php issues
''' a new PHPSESSID with its code, and a later POST that carries that cookie and the matching
''' captcha_code unlocks the file's key for every request that follows, from any client.
''' </summary>
Module StandIn
    Const WebsiteHost As String = "www.articles.example"
    Const PublisherHost As String = "www.journals-publisher.example"
    Const OtherSiteHost As String = "www.unsupported-journals.example"
    Const ArticleServerHost As String = "library.articles-server.example"
    Const FileHost As String = "files.articles-server.example"
    Const CaptchaHost As String = "dl.sci-hub.bz"
    Const CaptchaRootHost As String = "sci-hub.bz"
    Const TempuriNamespace As String = "http://tempuri.org/"

    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private SettingsFile As String = Path.Combine(Folder, "..", "..", "settings.txt")
    Private ReceivedFile As String = Path.Combine(Folder, "..", "..", "received.txt")
    Private ReadOnly SourceFolder As String = Path.Combine(Folder, "..", "..", "..", "src")
    Private ReadOnly Works As New List(Of Work)
    Private ReadOnly CaptchaCodes As New Dictionary(Of String, String)
    Private ReadOnly UnlockedFiles As New HashSet(Of String)
    Private ReadOnly Dice As New Random()

    Class Work
        Public Mode As String, Json As String, Doi As String, Url As String, Key As String
        Public Fields As Dictionary(Of String, Object)
    End Class

    Class Request
        Public Method As String, Host As String, PathAndQuery As String, Body As String
        Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    End Class

    Class Reply
        Public Status As Integer = 200, Reason As String = "OK", Body As Byte() = New Byte() {}
        Public Headers As New List(Of String)
        Public SendLength As Boolean = True, Throttle As Boolean = False
    End Class

    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8642)
        If args.Length > 1 Then SettingsFile = args(1)
        If args.Length > 2 Then ReceivedFile = args(2)
        Dim serializer As New JavaScriptSerializer()
        For Each line As String In File.ReadAllLines(Path.Combine(Folder, "..", "..", "works.txt"))
            If line.Trim() = "" Then Continue For
            Dim work As New Work With {.Mode = line.Substring(0, line.IndexOf(" "c)), .Json = line.Substring(line.IndexOf(" "c) + 1)}
            work.Fields = serializer.Deserialize(Of Dictionary(Of String, Object))(work.Json)
            work.Doi = work.Fields("DOI")
            work.Url = work.Fields("URL")
            work.Key = work.Doi.Replace("/", "-")
            Works.Add(work)
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Serve(client))
        Loop
    End Sub

#Region "HTTP"
    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Dim request As Request = ReadRequest(stream)
                If request Is Nothing Then Return
                Console.WriteLine(request.Method & " http://" & request.Host & request.PathAndQuery)
                Dim reply As Reply
                Try
                    reply = Dispatch(request)
                Catch ex As Exception
                    reply = Respond(500, "Internal Server Error", ex.ToString())
                End Try
                WriteReply(stream, request, reply)
            End Using
        Catch ex As IOException
        Catch ex As SocketException
        End Try
    End Sub

    Private Function ReadRequest(ByVal stream As NetworkStream) As Request
        Dim head As New StringBuilder()
        Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Return Nothing
            head.Append(ChrW(b))
        Loop
        Dim lines As String() = head.ToString().Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim parts As String() = lines(0).Split(" "c)
        Dim request As New Request With {.Method = parts(0).ToUpperInvariant()}
        For Each line As String In lines.Skip(1)
            Dim colon As Integer = line.IndexOf(":"c)
            request.Headers(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
        Next
        If parts(1).StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then
            Dim target As New Uri(parts(1))
            request.Host = target.Host.ToLowerInvariant()
            request.PathAndQuery = target.PathAndQuery
        Else
            request.Host = request.Headers("Host").Split(":"c)(0).ToLowerInvariant()
            request.PathAndQuery = parts(1)
        End If
        If request.Headers.ContainsKey("Expect") Then
            Dim continued As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            stream.Write(continued, 0, continued.Length)
        End If
        ' Only a body announced by Content-Length is read. A request sent with Transfer-Encoding:
        ' chunked, which HTTP/1.1 allows, is taken here as having an empty body, and its chunk
        ' bytes are left unread.
        Dim length As Integer = If(request.Headers.ContainsKey("Content-Length"), CInt(request.Headers("Content-Length")), 0)
        Dim body(length - 1) As Byte
        Dim read As Integer = 0
        While read < length
            Dim n As Integer = stream.Read(body, read, length - read)
            If n <= 0 Then Exit While
            read += n
        End While
        request.Body = Encoding.UTF8.GetString(body, 0, read)
        Return request
    End Function

    Private Sub WriteReply(ByVal stream As NetworkStream, ByVal request As Request, ByVal reply As Reply)
        Dim head As New StringBuilder()
        head.Append("HTTP/1.1 " & reply.Status & " " & reply.Reason & vbCrLf)
        For Each header As String In reply.Headers
            head.Append(header & vbCrLf)
        Next
        If reply.SendLength Then head.Append("Content-Length: " & reply.Body.Length & vbCrLf)
        ' Each connection ends after one reply. A client that goes through a proxy reads this from
        ' Proxy-Connection, and would otherwise reuse the closed connection for its next request.
        head.Append("Connection: close" & vbCrLf & "Proxy-Connection: close" & vbCrLf & vbCrLf)
        Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head.ToString())
        stream.Write(headBytes, 0, headBytes.Length)
        If request.Method = "HEAD" Then Return
        ' A file is sent 4 KB at a time, so that a download can be paused part way.
        Dim chunk As Integer = If(reply.Throttle, 4096, Math.Max(reply.Body.Length, 1))
        For offset As Integer = 0 To reply.Body.Length - 1 Step chunk
            stream.Write(reply.Body, offset, Math.Min(chunk, reply.Body.Length - offset))
            If reply.Throttle Then Thread.Sleep(20)
        Next
    End Sub

    Private Function Respond(ByVal status As Integer, ByVal reason As String, ByVal body As String, Optional ByVal contentType As String = "text/html; charset=utf-8") As Reply
        Dim reply As New Reply With {.Status = status, .Reason = reason, .Body = Encoding.UTF8.GetBytes(body)}
        reply.Headers.Add("Content-Type: " & contentType)
        Return reply
    End Function
#End Region

    Private Function Dispatch(ByVal request As Request) As Reply
        Select Case request.Host
            Case WebsiteHost : Return Website(request)
            Case "api.crossref.org" : Return Crossref(request)
            Case "dx.doi.org" : Return Resolver(request)
            Case PublisherHost : Return PublisherPage(request)
            Case OtherSiteHost : Return Respond(200, "OK", "<html><head><title>Journals</title></head><body><h1>Journals</h1></body></html>")
            Case ArticleServerHost : Return ArticleServer(request)
            Case FileHost : Return FileMirror(request, False)
            Case CaptchaHost, CaptchaRootHost : Return FileMirror(request, True)
        End Select
        ' A host the stand-in does not play cannot be reached, as a proxy reports it.
        Return Respond(502, "Bad Gateway", "<html><body>Unknown host " & request.Host & "</body></html>")
    End Function

    Private Function FindWork(ByVal doi As String) As Work
        Return Works.FirstOrDefault(Function(w) String.Equals(w.Doi, doi, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function Setting(ByVal name As String) As String
        For Each line As String In File.ReadAllLines(SettingsFile)
            If line.StartsWith(name & "=") Then Return line.Substring(name.Length + 1).Trim()
        Next
        Return ""
    End Function

#Region "Website and web service"
    Private Function Website(ByVal request As Request) As Reply
        Dim requestPath As String = Uri.UnescapeDataString(request.PathAndQuery.Split("?"c)(0))
        Const tablesPath As String = "/CytatroPlus/Update/UpdateTables/"
        If requestPath.StartsWith(tablesPath) Then
            Dim name As String = requestPath.Substring(tablesPath.Length)
            If {"tblSupportedSites.txt", "tblMatchStrings.txt", "tblServers.txt", "tblMirrors.txt"}.Contains(name) AndAlso File.Exists(Path.Combine(SourceFolder, name)) Then
                Return New Reply With {.Body = File.ReadAllBytes(Path.Combine(SourceFolder, name))}
            End If
            Return Respond(404, "Not Found", "Not Found")
        End If
        If request.Method = "POST" AndAlso requestPath.EndsWith(".asmx") Then Return WebService(request)
        Dim adImage As String = Setting("AdImage")
        If adImage <> "" AndAlso New Uri(adImage).AbsolutePath = requestPath Then Return AdBanner()
        Return Respond(404, "Not Found", "Not Found")
    End Function

    Private Function AdBanner() As Reply
        Using picture As New Bitmap(784, 100), graphics As Graphics = Graphics.FromImage(picture), output As New MemoryStream()
            graphics.Clear(Color.FromArgb(226, 255, 202))
            graphics.DrawString("Advertisement: " & Setting("AdDestination"), New Font(FontFamily.GenericSansSerif, 18), Brushes.DarkGreen, 20, 35)
            picture.Save(output, ImageFormat.Png)
            Dim reply As New Reply With {.Body = output.ToArray()}
            reply.Headers.Add("Content-Type: image/png")
            Return reply
        End Using
    End Function

    ''' <summary>SOAP 1.1, document/literal wrapped, namespace http://tempuri.org/.</summary>
    Private Function WebService(ByVal request As Request) As Reply
        Dim envelope As New XmlDocument()
        envelope.LoadXml(request.Body)
        Dim body As XmlNode = envelope.GetElementsByTagName("Body", "http://schemas.xmlsoap.org/soap/envelope/")(0)
        Dim operation As XmlElement = body.ChildNodes.OfType(Of XmlElement)().First()
        Dim argument As Func(Of String, String) = Function(name) If(operation(name, TempuriNamespace)?.InnerText, "")
        Dim result As String
        Select Case operation.LocalName
            Case "getUpdateStatus"
                Dim clientVersion As Version = Nothing
                Version.TryParse(argument("strVersion"), clientVersion)
                If clientVersion Is Nothing OrElse New Version(Setting("ProgramVersion")) > clientVersion Then
                    result = "UpdateFiles"
                ElseIf New Version(Setting("TablesVersion")) > clientVersion Then
                    result = "UpdateTables"
                Else
                    result = "UpToDate"
                End If
            Case "getLastVersion"
                result = Setting("TablesVersion")
            Case "getAds"
                result = If(Setting("AdImage") = "", "", Setting("AdImage").Replace(";", "%SemiCol%") & ";" & Setting("AdDestination").Replace(";", "%SemiCol%"))
            Case "isDonationEnable"
                result = If(Setting("DonationEnabled").ToLowerInvariant() = "true", "true", "false")
            Case "syncClosed"
                result = SyncClosed(argument("strStatisticsArray"), argument("strFailedSearchesDataArray"), argument("strPapersdDataArray"), argument("strCPUId"))
            Case Else
                ' An unknown operation gets a plain HTML 500 here, whereas a SOAP 1.1 service
                ' reports it as a soap:Fault element inside an envelope, still with status 500.
                Return Respond(500, "Internal Server Error", "Unknown operation " & operation.LocalName)
        End Select
        Dim answer As String = "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            "<" & operation.LocalName & "Response xmlns=""" & TempuriNamespace & """><" & operation.LocalName & "Result>" & System.Security.SecurityElement.Escape(result) &
            "</" & operation.LocalName & "Result></" & operation.LocalName & "Response></soap:Body></soap:Envelope>"
        Return Respond(200, "OK", answer, "text/xml; charset=utf-8")
    End Function

    ''' <summary>
    ''' Parses the three records as the close sync builds them (records split by ';', fields by ','),
    ''' keeps what came in the received file, and answers one flag a part.
    ''' </summary>
    Private Function SyncClosed(ByVal statistics As String, ByVal failedSearches As String, ByVal papers As String, ByVal address As String) As String
        Dim statisticsParsed As Boolean = statistics.Split(","c).Length = 5 AndAlso statistics.Split(","c).All(Function(n) Integer.TryParse(n, Nothing))
        Dim failedParsed As Boolean = Records(failedSearches).All(Function(r) r.Length = 4 AndAlso r.Skip(1).All(Function(f) f = "0" OrElse f = "1"))
        Dim papersParsed As Boolean = Records(papers).All(Function(r) r.Length = 14 AndAlso (r(4) = "True" OrElse r(4) = "False"))
        SyncLock ReceivedFile
            File.AppendAllText(ReceivedFile, "syncClosed address=" & address & vbLf & "statistics=" & statistics & vbLf & "failedSearches=" & failedSearches & vbLf & "papers=" & papers & vbLf)
        End SyncLock
        Return statisticsParsed & ";" & failedParsed & ";" & papersParsed
    End Function

    Private Function Records(ByVal data As String) As IEnumerable(Of String())
        If data = "" Then Return New List(Of String())
        Return data.Split(";"c).Select(Function(r) r.Split(","c))
    End Function
#End Region

#Region "Crossref, DOI resolver and publisher site"
    Private Function Crossref(ByVal request As Request) As Reply
        Dim requestPath As String = Uri.UnescapeDataString(request.PathAndQuery.Split("?"c)(0))
        If Not requestPath.StartsWith("/works/") Then Return Respond(404, "Not Found", "Resource not found.", "text/plain")
        Dim doi As String = requestPath.Substring("/works/".Length)
        Dim agency As Boolean = doi.EndsWith("/agency")
        If agency Then doi = doi.Substring(0, doi.Length - "/agency".Length)
        Dim work As Work = FindWork(doi)
        If work Is Nothing Then Return Respond(404, "Not Found", "Resource not found.", "text/plain")
        If agency Then
            Return Respond(200, "OK", "{""status"":""ok"",""message-type"":""work-agency"",""message-version"":""1.0.0"",""message"":{""DOI"":""" & work.Doi & """,""agency"":{""id"":""crossref"",""label"":""Crossref""}}}", "application/json")
        End If
        Return Respond(200, "OK", "{""status"":""ok"",""message-type"":""work"",""message-version"":""1.0.0"",""message"":" & work.Json & "}", "application/json")
    End Function

    Private Function Resolver(ByVal request As Request) As Reply
        Dim work As Work = FindWork(Uri.UnescapeDataString(request.PathAndQuery.TrimStart("/"c)))
        If work Is Nothing Then Return Respond(404, "Not Found", "DOI not found")
        Dim reply As Reply = Respond(302, "Found", "<html><body><a href=""" & work.Url & """>" & work.Url & "</a></body></html>")
        reply.Headers.Add("Location: " & work.Url)
        Return reply
    End Function

    Private Function PublisherPage(ByVal request As Request) As Reply
        Dim work As Work = Works.FirstOrDefault(Function(w) New Uri(w.Url).PathAndQuery = request.PathAndQuery)
        If work Is Nothing Then
            Return Respond(200, "OK", "<html><head><title>Example Publisher</title></head><body><h1>Journals and proceedings</h1><p>Browse our titles.</p></body></html>")
        End If
        Dim f As Dictionary(Of String, Object) = work.Fields
        Dim first As Func(Of String, String) = Function(name) If(f.ContainsKey(name), CStr(CType(f(name), ArrayList)(0)), "")
        Dim page As New StringBuilder("<html><head><title>" & Html(first("title")) & "</title>" & vbLf)
        Dim meta As Action(Of String, String) = Sub(name, value) If value <> "" Then page.Append("<meta name=""citation_" & name & """ content=""" & Html(value) & """>" & vbLf)
        meta("title", first("title"))
        meta("doi", work.Doi)
        meta("publisher", CStr(f("publisher")))
        For Each author As Dictionary(Of String, Object) In CType(f("author"), ArrayList)
            meta("author", author("given") & " " & author("family"))
        Next
        meta(If(CStr(f("type")) = "proceedings-article", "conference_title", "journal_title"), first("container-title"))
        meta("volume", If(f.ContainsKey("volume"), CStr(f("volume")), ""))
        meta("issue", If(f.ContainsKey("issue"), CStr(f("issue")), ""))
        Dim pages As String() = CStr(f("page")).Split("-"c)
        meta("firstpage", pages(0))
        meta("lastpage", If(pages.Length > 1, pages(1), ""))
        meta("issn", first("ISSN"))
        meta("isbn", first("ISBN"))
        Dim dateParts As ArrayList = CType(CType(CType(f("published"), Dictionary(Of String, Object))("date-parts"), ArrayList)(0), ArrayList)
        meta("date", String.Join("/", dateParts.Cast(Of Object)().Select(Function(p) CInt(p).ToString("00"))))
        page.Append("</head><body><h1>" & Html(first("title")) & "</h1>" & vbLf)
        page.Append("<div class=""abstract""><p>" & Html(CStr(f("abstract"))) & "</p></div>" & vbLf & "</body></html>")
        Return Respond(200, "OK", page.ToString())
    End Function

    Private Function Html(ByVal value As String) As String
        Return Web.HttpUtility.HtmlEncode(value)
    End Function
#End Region

#Region "Article server and file mirrors"
    Private Function ArticleServer(ByVal request As Request) As Reply
        Dim query As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(New Uri("http://" & request.Host & request.PathAndQuery).Query)
        Dim work As Work = FindWork(If(query("doi"), ""))
        If work IsNot Nothing AndAlso work.Mode = "timeout" Then Return Respond(504, "Gateway Timeout", "<html><body>Gateway Timeout</body></html>")
        If work Is Nothing OrElse work.Mode = "missing" Then
            Return Respond(200, "OK", "<html><body><p>No article found for " & Html(If(query("doi"), "")) & ".</p></body></html>")
        End If
        Dim link As String = If(work.Mode = "captcha", "http://" & CaptchaHost & "/pdf/" & work.Key & ".pdf", "/pdf/" & work.Key & ".pdf")
        Return Respond(200, "OK", "<html><body><div id=""article""><iframe src=""" & link & """ width=""100%""></iframe></div></body></html>")
    End Function

    Private Function FileMirror(ByVal request As Request, ByVal captcha As Boolean) As Reply
        Dim requestPath As String = request.PathAndQuery.Split("?"c)(0)
        If captcha AndAlso requestPath = "/captcha/securimage_show.php" Then Return CaptchaImage()
        Dim work As Work = Works.FirstOrDefault(Function(w) requestPath = "/pdf/" & w.Key & ".pdf" AndAlso (w.Mode = "captcha") = captcha)
        If work Is Nothing Then Return Respond(404, "Not Found", "<html><body>Not Found</body></html>")
        If captcha Then
            If request.Method = "HEAD" Then
                Dim head As New Reply With {.SendLength = False}
                head.Headers.Add("Set-Cookie: __cfduid=" & NewId() & "; path=/")
                head.Headers.Add("Set-Cookie: PHPSESSID=" & NewId() & "; path=/")
                Return head
            End If
            If request.Method = "POST" Then
                Dim code As String = Web.HttpUtility.ParseQueryString(request.Body)("captcha_code")
                Dim session As String = Cookie(request, "PHPSESSID")
                SyncLock CaptchaCodes
                    If code <> "" AndAlso CaptchaCodes.ContainsKey(session) AndAlso String.Equals(CaptchaCodes(session), code, StringComparison.OrdinalIgnoreCase) Then UnlockedFiles.Add(work.Key)
                End SyncLock
            End If
            SyncLock CaptchaCodes
                If Not UnlockedFiles.Contains(work.Key) Then Return Respond(200, "OK", "<html><body><p>Type the code shown in the picture.</p><form method=""post""><input name=""captcha_code""></form></body></html>")
            End SyncLock
        End If
        Return PdfReply(request, Pdf(work))
    End Function

    Private Function PdfReply(ByVal request As Request, ByVal file As Byte()) As Reply
        Dim offset As Integer = 0
        ' Only the start of a byte range is used. A request for bytes=100-199 still gets
        ' everything from byte 100 to the end, where an HTTP server would send just those 100
        ' bytes. A start past the end gives an empty 206 here, not 416.
        If request.Headers.ContainsKey("Range") Then offset = CInt(request.Headers("Range").Replace("bytes=", "").Split("-"c)(0))
        Dim reply As New Reply With {.Throttle = True}
        If offset > 0 OrElse request.Headers.ContainsKey("Range") Then
            reply.Status = 206
            reply.Reason = "Partial Content"
            reply.Headers.Add("Content-Range: bytes " & offset & "-" & (file.Length - 1) & "/" & file.Length)
        End If
        reply.Body = file.Skip(offset).ToArray()
        reply.Headers.Add("Content-Type: application/pdf")
        reply.Headers.Add("Accept-Ranges: bytes")
        Return reply
    End Function

    ''' <summary>A one-page PDF with the work's title and abstract, long enough to be paused.</summary>
    Private Function Pdf(ByVal work As Work) As Byte()
        Dim escape As Func(Of String, String) = Function(s) s.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")
        Dim content As New StringBuilder("BT /F1 16 Tf 50 740 Td (" & escape(CStr(CType(work.Fields("title"), ArrayList)(0))) & ") Tj ET" & vbLf)
        content.Append("BT /F1 10 Tf 50 710 Td (" & escape(CStr(work.Fields("abstract"))) & ") Tj ET" & vbLf)
        content.Append("BT /F1 10 Tf 50 690 Td (DOI " & escape(work.Doi) & ") Tj ET" & vbLf)
        While content.Length < 120000
            content.Append("% " & work.Doi & " " & escape(CStr(work.Fields("abstract"))) & vbLf)
        End While
        Dim objects As String() = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
            "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString() & "endstream",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"}
        Dim pdfText As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i As Integer = 0 To objects.Length - 1
            offsets.Add(pdfText.Length)
            pdfText.Append((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = pdfText.Length
        pdfText.Append("xref" & vbLf & "0 " & (objects.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each offset As Integer In offsets
            pdfText.Append(offset.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        pdfText.Append("trailer" & vbLf & "<< /Size " & (objects.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Return Encoding.ASCII.GetBytes(pdfText.ToString())
    End Function

    ''' <summary>A new random code for a new session, drawn as a PNG; the code is kept for that session.</summary>
    Private Function CaptchaImage() As Reply
        Const letters As String = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"
        Dim code As String, session As String = NewId()
        SyncLock CaptchaCodes
            code = New String(Enumerable.Range(0, 5).Select(Function(i) letters(Dice.Next(letters.Length))).ToArray())
            CaptchaCodes(session) = code
        End SyncLock
        SyncLock ReceivedFile
            File.AppendAllText(ReceivedFile, "captcha PHPSESSID=" & session & " code=" & code & vbLf)
        End SyncLock
        Using picture As New Bitmap(160, 50), graphics As Graphics = Graphics.FromImage(picture), output As New MemoryStream()
            graphics.Clear(Color.White)
            graphics.DrawString(code, New Font(FontFamily.GenericMonospace, 22, FontStyle.Bold), Brushes.Black, 12, 8)
            picture.Save(output, ImageFormat.Png)
            Dim reply As New Reply With {.Body = output.ToArray()}
            reply.Headers.Add("Content-Type: image/png")
            reply.Headers.Add("Set-Cookie: PHPSESSID=" & session & "; path=/")
            Return reply
        End Using
    End Function

    Private Function Cookie(ByVal request As Request, ByVal name As String) As String
        If Not request.Headers.ContainsKey("Cookie") Then Return ""
        For Each pair As String In request.Headers("Cookie").Split(";"c)
            Dim parts As String() = pair.Trim().Split("="c)
            If parts(0) = name AndAlso parts.Length > 1 Then Return parts(1)
        Next
        Return ""
    End Function

    Private Function NewId() As String
        Return Guid.NewGuid().ToString("N")
    End Function
#End Region
End Module
