Imports System
Imports System.Security
Imports System.Net
Imports System.IO
Imports System.IO.Stream
Imports System.Web
Imports System.Text
Imports System.Web.UI
Imports System.Text.RegularExpressions
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Net.Mail
Imports System.Web.Mail
Imports System.Data.SqlClient
Imports System.Data.SQLite


''' <summary>
''' Form that shows a captcha image and posts the typed answer using the session cookies returned
''' with that image.
''' </summary>
Public Class CaptchaTest
    Dim strURL As String
    Dim strCaptchaImageURL As String
    Dim strCfduid As String
    Dim strPHPSESSID As String

    Private Sub CaptchaTest_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        strCaptchaImageURL = "http://moscow.sci-hub.bz/captcha/securimage_show.php"
        strURL = "http://ocean.sci-hub.bz/be71cc1f080f9fc29bb7595f4d00d3f5/voss1997.pdf"
        Dim JpegStream As MemoryStream
        Dim Bytes As Byte()
        Dim ReadBytes As Integer
        Dim Start As Integer
        Dim tmpImage As Image

        ' Any failure ends in the Catch, which shows its message; the form opens with no image.
        Try
            Dim captchaCookieContainer As New CookieContainer
            ' Cookies are sent only once a value exists. On the first load both are empty and the
            ' server assigns new ones.
            If Not prtCfduid = "" Then
                captchaCookieContainer.Add(New Uri(strCaptchaImageURL), New Cookie("__cfduid", prtCfduid))
            End If
            If Not prtPHPSESSID = "" Then
                captchaCookieContainer.Add(New Uri(strCaptchaImageURL), New Cookie("PHPSESSID", prtPHPSESSID))
            End If

            'First get the Cookie and then get the image
            Dim CaptchaImageRequest As HttpWebRequest = DirectCast(WebRequest.Create(strCaptchaImageURL), HttpWebRequest)
            CaptchaImageRequest.CookieContainer = captchaCookieContainer

            ' The image request must come first, because the cookies it returns are the session
            ' the typed answer is sent with.
            Dim CaptchaImageResponse As HttpWebResponse = DirectCast(CaptchaImageRequest.GetResponse(), HttpWebResponse)

            'Get the cookies
            Dim CookieString As String = If(CaptchaImageResponse.Headers("Set-Cookie"), "")
            ' With no Set-Cookie header no cookie is matched and both values stay. The lazy group
            ' stops at the first semicolon, so a cookie with no trailing semicolon is not matched
            ' and the old value is kept.
            Dim objRegExp As New Regex("__cfduid=(.*?);")
            Dim objMatchCollection As Match = objRegExp.Match(CookieString)

            If objMatchCollection.Success Then
                prtCfduid = objMatchCollection.Groups(1).Value.ToString()
            End If

            objRegExp = New Regex("PHPSESSID=(.*?);")
            objMatchCollection = objRegExp.Match(CookieString)

            If objMatchCollection.Success Then
                prtPHPSESSID = objMatchCollection.Groups(1).Value.ToString()
            End If

            'Get the Captcha image data
            Bytes = New Byte(60000) {}
            ' Starting at 1 only enters the loop. Read returns 0 at the end of the stream.
            ReadBytes = 1
            Start = 0

            While ReadBytes > 0
                ' The buffer holds 60001 bytes and each call asks for at most 4096, never past its
                ' end; a larger image is cut off there.
                ReadBytes = CaptchaImageResponse.GetResponseStream().Read(Bytes, Start, Math.Min(4096, Bytes.Length - Start))
                Start += ReadBytes
            End While
            CaptchaImageResponse.Close()

            'Create a jpg fromt the bytes
            JpegStream = New MemoryStream(Bytes)
            tmpImage = Image.FromStream(JpegStream)
            PictureBox1.Image = tmpImage

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Function readHtmlPage(ByVal url As String) As String
        Try
            ' Create cookie
            Dim PostcookieContainer As New CookieContainer
            If Not prtCfduid = "" Then
                ' The cookies are registered for the host of strURL, the same host the request
                ' goes to.
                PostcookieContainer.Add(New Uri(strURL), New Cookie("__cfduid", prtCfduid))
            End If
            If Not prtPHPSESSID = "" Then
                PostcookieContainer.Add(New Uri(strURL), New Cookie("PHPSESSID", prtPHPSESSID))
            End If

            ' Create a request to the server
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)

            ' Set the timeout
            request.Timeout = 12000

            ' Set the Method property of the request to POST.
            request.ContentType = "application/x-www-form-urlencoded"
            request.Method = "POST"
            request.CookieContainer = PostcookieContainer

            ' Write the POST data.
            Dim swRequestWriter As New StreamWriter(request.GetRequestStream())
            ' The answer is written as typed, not URL-encoded, so "&" or "+" in it changes the
            ' form fields.
            swRequestWriter.Write("captcha_code=" + TextBox2.Text)
            swRequestWriter.Close()

            'Get the response from the server.
            Using response As WebResponse = request.GetResponse()

                ' Get the stream containing content returned by the server.
                Dim buff As Byte() = New Byte(5) {}
                ' Five bytes are enough to hold the "%PDF-" header that opens every PDF file.
                response.GetResponseStream().Read(buff, 0, 5)
            End Using

        Catch ex As Exception

        End Try
    End Function

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' readHtmlPage ignores its argument and always posts to strURL.
        readHtmlPage(strURL)
    End Sub

    ''' <summary>
    ''' Shared between the image download and the submit. The value stays empty until a response
    ''' sets it.
    ''' </summary>
    Public Property prtCfduid() As String
        Get
            Return strCfduid
        End Get
        Set(
                                     ByVal value As String)
            strCfduid = value
        End Set
    End Property

    Public Property prtPHPSESSID() As String
        Get
            Return strPHPSESSID
        End Get
        Set(
                                     ByVal value As String)
            strPHPSESSID = value
        End Set
    End Property

    Public Function PostMessageToURL(
                                     ByVal strURL As String
                 ) As String
        Dim output As String
        Using client As New WebClient()
            ' The header is built by hand, so both names are sent even when a value is empty.
            client.Headers.Add(HttpRequestHeader.Cookie, "__cfduid=" & prtCfduid & "; PHPSESSID=" & prtPHPSESSID)
            client.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
            Dim response As String = client.UploadString(strURL, "POST", "captcha_code=" + TextBox2.Text)
            output = response
        End Using
        Return output
    End Function

    ' Make a POST web request a return the response as a string
    Private Function GetResponseString(ByVal url As String) As String

        Dim strPostData As String = String.Format("captcha_code={0}", TextBox2.Text)
        Dim Request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)

        ' The cookies are registered for the host the answer is posted to, so they are sent.
        Dim PostcookieContainer As New CookieContainer
        If Not prtCfduid = "" Then
            PostcookieContainer.Add(New Uri(url), New Cookie("__cfduid", prtCfduid))
        End If
        If Not prtPHPSESSID = "" Then
            PostcookieContainer.Add(New Uri(url), New Cookie("PHPSESSID", prtPHPSESSID))
        End If

        Request.Method = "POST"
        Request.ContentType = "application/x-www-form-urlencoded"
        Request.CookieContainer = PostcookieContainer

        'Convert to Bytes
        Dim Bytes As Byte() = Encoding.UTF8.GetBytes(strPostData)

        ' The length comes from the encoded bytes, so multibyte characters are counted correctly.
        Request.ContentLength = Bytes.Length

        Dim RequestStream As Stream = Request.GetRequestStream()

        'Write the Post data
        RequestStream.Write(Bytes, 0, Bytes.Length)
        RequestStream.Close()

        Dim Response As HttpWebResponse = DirectCast(Request.GetResponse(), HttpWebResponse)
        Dim ResponseStream As Stream = Response.GetResponseStream()

        Dim rr As New StringBuilder

        Using ResponseReader As New StreamReader(ResponseStream, Encoding.UTF8)
            rr.Append(ResponseReader.ReadToEnd())
        End Using

        Return rr.ToString

    End Function

End Class
