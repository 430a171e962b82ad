' Drives the file-retrieval stages of the paper search form through a chain of BackgroundWorkers.
' When the metadata worker finishes, its result string either picks a user-facing error or starts
' bgwFetchDownloadPage, which tries each active server in the local SQLite tblServers until one
' returns a page holding both of that server's marker strings. That page and the server's Id are
' kept in the form fields prtServerStream and prtCurrentServer. bgwConnectToMirrors reads them, so
' it only runs after a successful page fetch: it matches the server's mirror patterns against the
' page, probes the found link with a HEAD request and fills the category list. Its completion then
' sets up either a direct download or a captcha download, and counts the success in tblStatistics.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Web.HttpUtility
Imports System.Web.HttpServerUtility
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Services
Imports System.Drawing.Imaging
Imports System.Data.SQLite

Partial Public Class PaperSearch
    Inherits System.Windows.Forms.Form

#Region "Getting Paper Meta Data Using Background Worker bgwFetchMetaDataUsingCrossref"

    ''' <summary>
    ''' Progress 1 and 2 only change the status label under the metadata search. Any other
    ''' percentage leaves the label as it is.
    ''' </summary>
    Private Sub bgwFetchMetaDataUsingCrossref_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwFetchMetaDataUsingCrossref.ProgressChanged

        Select Case e.ProgressPercentage
            Case 1
                lblSearchLog.Text = "در حال استخراج اطلاعات فایل ..."
            Case 2
                lblSearchLog.Text = "اطلاعات فایل با موفقیت دریافت شد ..."
        End Select

    End Sub

    ''' <summary>
    ''' The result is a string. "Error 1" to "Error 7" each map to their own message, and any other
    ''' value is treated as success.
    ''' </summary>
    Private Sub bgwFetchMetaDataUsingCrossref_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFetchMetaDataUsingCrossref.RunWorkerCompleted

        ' A pending cancellation and a "Cancelled" result both leave the form untouched, because
        ' those branches are empty.
        If (bgwFetchMetaDataUsingCrossref.CancellationPending = True) Then

        ElseIf (e.Result = "Cancelled") Then

        Else

            Dim strError As String = String.Empty

            Select Case CStr(e.Result)

                Case "Error 1" ' There are no results from Crossref satisfying the search criteria 
                    strError = "متاسفانه مقاله‌ای با این مشخصات یافت نشد."
                    ' The second argument differs by case: "InvalidPublisher" when no article
                    ' matched, "BadURL" for connection, server or JSON problems, and an empty
                    ' string for Error 2.
                    subEnableSearchError(strError, "InvalidPublisher", True, "Retry")

                Case "Error 2" 'Maybe there are no results but it might also be that Internet or Website is slow. So try again
                    strError = "متاسفانه اینترنت و یا سرور کند هستند !!" & Environment.NewLine & "لطفاً چند لحظه صبر کرده و دوباره تلاش کنید."
                    subEnableSearchError(strError, "", True, "Retry")

                Case "Error 3" 'Bad JSON was sent back to us
                    strError = "متاسفانه مشکلی پیش آمده است !!" & Environment.NewLine & "لطفاً دوباره امتحان کنید."
                    subEnableSearchError(strError, "BadURL", True, "Retry")

                Case "Error 4" 'Crossref returned bad JSON. Tell User to check their Internet connection
                    strError = "متاسفانه مشکلی پیش آمده است !!" & Environment.NewLine & "لطفاً از وصل بودن اینترنت اطمینان حاصل نموده و دوباره امتحان کنید."
                    subEnableSearchError(strError, "BadURL", True, "Retry")

                Case "Error 5" 'crossref returned empty JSON, this could be because the server is down. Tell user to try again after sometime
                    strError = "متاسفانه اینترنت و یا سرور کند هستند !!" & Environment.NewLine & "لطفاً چند لحظه صبر کرده و دوباره تلاش کنید."
                    subEnableSearchError(strError, "BadURL", True, "Retry")

                Case "Error 6" 'Error 6 comes if User Searches for files using DOI and crossref API returns "NotFound" , so again tell User to recheck the source of DOI 
                    ' The same Crossref "NotFound" answer gets different wording depending on
                    ' whether the user searched by DOI or by link.
                    If (prtInputType = "DOI") Then
                        strError = "متاسفانه مقاله‌ای با این شناسه‌ی DOI یافت نشد." & Environment.NewLine
                        strError &= "لطفاً از صحت شناسه اطمینان حاصل نموده و دوباره امتحان کنید." & Environment.NewLine
                        strError &= "همچنین اگر لینک مقاله را دارید، می‌توانید با استفاده از لینک نیز جستجوی خود را تکرار نمایید."
                    Else
                        strError = "متاسفانه مقاله‌ای با این لینک یافت نشد."
                    End If

                    ' This is the only error case that offers "CloseWindow" instead of "Retry",
                    ' since repeating the same identifier would give the same answer.
                    subEnableSearchError(strError, "InvalidPublisher", True, "CloseWindow")

                Case "Error 7" 'sometimes due to geographical issues the URL returns server down, so tell User to try again
                    strError = "متاسفانه در ارتباط با سرور مشکلی پیش آمده است !!" & Environment.NewLine & "لطفاً از وصل بودن اینترنت اطمینان حاصل نموده و دوباره امتحان کنید."
                    subEnableSearchError(strError, "BadURL", True, "Retry")

                Case Else ' Everything Was Fine So Lets Now Initiate the Process of Downloading the File
                    ' The download-page fetch starts before the details are drawn, so its loading
                    ' panel is already showing while the metadata is laid out.
                    subFetchDownloadPage()
                    subShowPaperDetails()
                    subEnableSearchSuccess()

                    ' "-1" is the sentinel for a field the metadata did not supply. Unlike
                    ' subShowPaperDetails, this also puts a found title into the window caption.
                    If prtTitle = "-1" Then
                        lblTitle.Text = "Title Not Found !!"
                    Else
                        lblTitle.Text = prtTitle
                        Me.Text = prtTitle
                    End If

                    ' The details box sits 20 px below the title label's bottom edge, which moves
                    ' with the wrapped height of the title. For example, a label at Y=10 that is
                    ' 40 px high places the box at Y=70.
                    txtPaperDetails.Location = New Point(45, lblTitle.Size.Height + lblTitle.Location.Y + 20)
                    ' The abstract is fetched in parallel with the download-page worker. A run
                    ' that is already busy is not restarted.
                    If bgwFetchAbstract.IsBusy = False Then
                        bgwFetchAbstract.RunWorkerAsync()
                    End If

            End Select
        End If


    End Sub

    ''' <summary>
    ''' Builds the details text from the prt* metadata fields, skipping every field that equals the
    ''' "-1" sentinel. Each entry is followed by a blank line, except DOI, which always comes last.
    ''' </summary>
    Public Sub subShowPaperDetails()

        Dim strDetailsOfTheFile As String = String.Empty

        If prtPublisher <> "-1" Then
            strDetailsOfTheFile &= "Publisher: " & prtPublisher & ControlChars.CrLf & ControlChars.CrLf
        End If

        If prtJournal <> "-1" Then
            strDetailsOfTheFile &= "Journal: " & prtJournal & ControlChars.CrLf & ControlChars.CrLf
        End If

        If prtConference <> "-1" Then
            strDetailsOfTheFile &= "Conference: " & prtConference & ControlChars.CrLf & ControlChars.CrLf
        End If

        If prtAuthor <> "-1" Then
            strDetailsOfTheFile &= "Authors: " & prtAuthor & ControlChars.CrLf & ControlChars.CrLf
        End If

        ' The issue is only shown as a suffix to the volume, so an issue without a volume is left
        ' out.
        If prtVolume <> "-1" Then
            strDetailsOfTheFile &= "Volume: " & prtVolume
            If prtIssue <> "-1" Then
                strDetailsOfTheFile &= " , Issue: " & prtIssue
            End If
            strDetailsOfTheFile &= ControlChars.CrLf & ControlChars.CrLf
        End If

        ' Both pages give a range, and a single known page is shown alone. For example, first "5"
        ' and last "-1" gives "Page: 5".
        If prtFirstPage <> "-1" Or prtLastPage <> "-1" Then
            If prtFirstPage <> "-1" And prtLastPage <> "-1" Then
                strDetailsOfTheFile &= "Pages: " & prtFirstPage & " - " & prtLastPage & ControlChars.CrLf & ControlChars.CrLf
            Else
                strDetailsOfTheFile &= "Page: " & If(prtFirstPage <> "-1", prtFirstPage, prtLastPage) & ControlChars.CrLf & ControlChars.CrLf
            End If
        End If

        If prtDateYear <> "-1" Then

            strDetailsOfTheFile &= "Date: "
            Dim cMain As New MainClass

            ' The month uses "0" rather than "-1" as its missing value. MainClass converts the
            ' number into a month name that comes before the year.
            If prtDateMonth <> "0" Then
                strDetailsOfTheFile += cMain.subMonthNumberToName(prtDateMonth) & " "
            End If

            strDetailsOfTheFile &= prtDateYear & ControlChars.CrLf & ControlChars.CrLf

        End If

        If prtISSN <> "-1" Then
            strDetailsOfTheFile &= "ISSN: " & prtISSN & ControlChars.CrLf & ControlChars.CrLf
        End If

        If prtISBN <> "-1" Then
            strDetailsOfTheFile &= "ISBN: " & prtISBN & ControlChars.CrLf & ControlChars.CrLf
        End If

        If prtDOI <> "-1" Then
            strDetailsOfTheFile &= "DOI: " & prtDOI
        End If

        If prtTitle = "-1" Then
            lblTitle.Text = "Title Not Found !!"
        Else
            lblTitle.Text = prtTitle
        End If
        txtPaperDetails.Location = New Point(45, lblTitle.Size.Height + lblTitle.Location.Y + 20)

        ' When every field is missing the box keeps its previous text instead of being cleared.
        If strDetailsOfTheFile <> "" Then
            txtPaperDetails.Text = strDetailsOfTheFile
        End If

    End Sub

#End Region

#Region "Fetching The Download Page Using Background Worker bgwFetchDownloadPage"

    ''' <summary>
    ''' Shows only the loading panel and starts the server search. The Retry button also calls this,
    ''' so a retry restarts from the server list, not from the metadata.
    ''' </summary>
    Public Sub subFetchDownloadPage()
        pnlSearchFileLoading.Visible = True
        pnlSearchFileError.Visible = False
        pnlSearchFileSuccess.Visible = False

        If bgwFetchDownloadPage.IsBusy = False Then
            bgwFetchDownloadPage.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Tries the active servers in order of most uses, then highest OrderInList. The first server
    ''' whose response contains both SpecialString1 and SpecialString2 wins.
    ''' </summary>
    Private Sub bgwFetchDownloadPage_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwFetchDownloadPage.DoWork

        If (bgwFetchDownloadPage.CancellationPending = True) Then
            e.Result = "Cancelled"
            Exit Sub
        End If
        Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            conn.Open()
            Dim cmd As New SQLiteCommand(conn)
            cmd.CommandText = "SELECT * FROM tblServers WHERE IsActive=1 ORDER BY NumOfUses DESC, OrderInList DESC;"
            Using reader As SQLiteDataReader = cmd.ExecuteReader
                ' Row 1 reports a generic "connecting" message, and later rows report progress 2
                ' with the server Id so the label shows which server is being tried.
                Dim intCount As Byte = 0
                While reader.Read()
                    If (bgwFetchDownloadPage.CancellationPending = True) Then
                        e.Result = "Cancelled"
                        Exit Sub
                    End If
                    intCount += 1
                    If intCount = 1 Then
                        bgwFetchDownloadPage.ReportProgress(1)
                    Else

                        bgwFetchDownloadPage.ReportProgress(2, reader("Id"))

                    End If

                    ' Each server URL is a template in which "%%s%%" is replaced by the paper's
                    ' DOI.
                    Dim strUrlToSendDOITo As String = reader.Item("URL").Replace("%%s%%", prtDOI)
                    Try
                        Dim requestFile As HttpWebRequest = HttpWebRequest.Create(strUrlToSendDOITo)
                        ' Redirects are not followed, so the markers are searched in the response
                        ' the server itself sends. There is a 12 second timeout per server.
                        requestFile.AllowAutoRedirect = False
                        requestFile.Timeout = 12000
                        Dim respFile As WebResponse = requestFile.GetResponse()
                        Dim streamFile As Stream = respFile.GetResponseStream()
                        Dim readFile As New StreamReader(streamFile)

                        Dim strReadFile As String
                        strReadFile = readFile.ReadToEnd()
                        respFile.Close()
                        ' Double quotes become single quotes before the markers are checked and
                        ' before the page is stored. The markers here and the mirror RegEx
                        ' patterns applied to prtServerStream later therefore only ever see single
                        ' quotes.
                        strReadFile = strReadFile.Replace(Chr(34), "'")

                        If ((strReadFile.IndexOf(reader("SpecialString1")) > -1) And (strReadFile.IndexOf(reader("SpecialString2")) > -1)) Then

                            ' Leaving the Sub here ends the loop and disposes the reader and
                            ' connection through their Using blocks. bgwConnectToMirrors relies on
                            ' the two fields set here.
                            e.Result = "Success"
                            prtCurrentServer = reader("Id")
                            prtServerStream = strReadFile
                            Exit Sub

                        Else

                            ' A miss is recorded and the loop moves to the next server. If no
                            ' later server succeeds, the final result comes from the last server's
                            ' outcome.
                            e.Result = "Fail"

                        End If
                    Catch expFile As Exception

                        ' A timeout does not overwrite an earlier "Fail". For example, server 1
                        ' lacks the markers ("Fail") and server 2 times out, so the result stays
                        ' "Fail". If server 1 times out first, the result is "TimeOut" until a
                        ' later outcome replaces it. Any other exception replaces the result with
                        ' its message.
                        If (expFile.Message = "The operation has timed out") Or (expFile.Message = "The remote server returned an error: (504) Gateway Timeout.") Then
                            If e.Result <> "Fail" Then
                                e.Result = "TimeOut"
                            Else
                                e.Result = "Fail"
                            End If
                        Else
                            e.Result = "Exception Error: " & expFile.Message
                        End If

                    End Try
                End While
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Status messages for the server search: a generic text for the first server and the server Id
    ''' for each later one.
    ''' </summary>
    Private Sub bgwFetchDownloadPage_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwFetchDownloadPage.ProgressChanged

        Select Case e.ProgressPercentage
            Case 1
                lblSearchFileLog.Text = "در حال اتصال به بانک مقالات ..."
            Case 2
                lblSearchFileLog.Text = "در حال اتصال به بانک مقالات شماره‌ی " & e.UserState & " ..."
        End Select

    End Sub

    Private Sub bgwFetchDownloadPage_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFetchDownloadPage.RunWorkerCompleted

        ' e.Result rethrows the worker's own exception, which is turned into an error result here.
        ' With no active server the result stays Nothing, and it ends on the error panel too.
        Dim strResult As String = If(e.Error Is Nothing, e.Result, "Exception Error: " & e.Error.Message)
        If strResult = "Cancelled" Then
            Exit Sub
        End If

        ' Only on success is the mirror stage started. A busy mirror worker is not restarted.
        If strResult = "Success" Then

            lblSearchFile.Text = "فایل مقاله یافت شد، آماده‌سازی لینک دانلود"
            If bgwConnectToMirrors.IsBusy = False Then
                bgwConnectToMirrors.RunWorkerAsync()
            End If

        ElseIf strResult = "Fail" Then

            ' A "Fail" result means every server answered but none had the file, so only the close
            ' button is offered.
            pnlSearchFileSuccess.Visible = False
            pnlSearchFileError.Visible = True
            pnlSearchFileLoading.Visible = False
            lblPaperFileError.Text = "متاسفانه فایل این مقاله یافت نشد"
            btnCloseWindow.Visible = True
            btnRetry1.Visible = False
            Me.AcceptButton = btnCloseWindow
            btnCloseWindow.Focus()

        ElseIf strResult = "TimeOut" Then

            subEnablePanel("SearchFileTimeOut")

        Else

            ' Any other result, including an exception message or Nothing, shows the error panel
            ' with Retry.
            btnCloseWindow.Visible = False
            btnRetry1.Visible = True
            subEnablePanel("SearchFileError")
        End If

    End Sub


#End Region

#Region "Trying To Connect to Mirrors For Fetching Captcha Code Or Direct Link To Download PDF"

    ''' <summary>
    ''' Uses the mirrors of prtCurrentServer, ordered by most uses and then ascending OrderInList.
    ''' Only the first mirror whose RegEx matches the stored server page is probed. The worker's
    ''' result is the probed file size in bytes, or -2 when a captcha download is needed. It stays 0
    ''' when no mirror pattern matches.
    ''' </summary>
    Private Sub bgwConnectToMirrors_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwConnectToMirrors.DoWork

        If (bgwConnectToMirrors.CancellationPending = True) Then
            e.Result = "Cancelled"
            Exit Sub
        End If

        Dim decFileSizeFound As Decimal = 0

        Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            conn.Open()
            Dim cmd As New SQLiteCommand(conn)
            cmd.CommandText = "SELECT * FROM tblMirrors WHERE ServerId=@ServerId AND IsActive = 1 ORDER BY NumOfUses DESC, OrderInList;"
            cmd.Parameters.AddWithValue("@ServerId", prtCurrentServer)
            Using reader As SQLiteDataReader = cmd.ExecuteReader
                Dim intCount As Byte = 0
                While reader.Read()

                    If (bgwConnectToMirrors.CancellationPending = True) Then
                        e.Result = "Cancelled"
                        Exit Sub
                    End If

                    intCount += 1
                    If intCount = 1 Then
                        bgwConnectToMirrors.ReportProgress(1)
                    Else

                        bgwConnectToMirrors.ReportProgress(2, reader("Id"))

                    End If

                    ' Each mirror row holds its own pattern. Capture group 1 is the file link,
                    ' which is trimmed and prefixed with OptionalPrefix, and that prefix may be
                    ' empty.
                    Dim reg1 As Regex = New Regex(reader("RegEx"))

                    Dim mat1 As Match = reg1.Match(prtServerStream)

                    If mat1.Success Then

                        prtUrlToReadFileFrom = reader("OptionalPrefix") & mat1.Groups(1).Value.Trim()

                        Try

                            Dim objWebRequest As HttpWebRequest
                            Dim objWebResponse As WebResponse

                            objWebRequest = CType(WebRequest.Create(prtUrlToReadFileFrom), HttpWebRequest)
                            objWebRequest.Timeout = 10000
                            ' A HEAD request fetches only headers, which is enough to read the
                            ' file size without downloading the file.
                            objWebRequest.Method = "HEAD"

                            objWebResponse = objWebRequest.GetResponse()

                            'Check for the Content-Length Of PDF File ( If Content-Length is empty, It is Sci-Hub where Captcha is Required )
                            If (objWebResponse.Headers("Content-Length") = Nothing) Then
                                ' A missing Content-Length is taken as the captcha case, marked as
                                ' -2. The __cfduid cookie value from Set-Cookie is stored globally
                                ' for later requests to that host. If Set-Cookie is absent,
                                ' Regex.Match throws, and the Catch below also gives -2.
                                decFileSizeFound = -2

                                Dim reg As Regex
                                Dim mat As Match
                                Dim strSetCookieHeader As String = objWebResponse.Headers("Set-Cookie")
                                reg = New Regex("__cfduid=(.*?);")
                                mat = reg.Match(strSetCookieHeader)
                                If (mat.Success) Then
                                    GlobalVars.SciHubCfduid = mat.Groups(1).Value.ToString()
                                End If
                            Else
                                ' For example, a Content-Length of "245760" becomes 245760, which
                                ' the completion handler later shows as 240 KB.
                                decFileSizeFound = CType(objWebResponse.Headers("Content-Length"), Decimal)
                            End If
                            objWebResponse.Close()

                        Catch exp As Exception
                            ' Any failure of the probe, such as a timeout or an HTTP error, is
                            ' also treated as the captcha path rather than as a failure.
                            decFileSizeFound = -2
                        End Try

                        ' The mirror is recorded whether or not the probe succeeded, and no
                        ' further mirrors are tried.
                        prtCurrentMirror = reader("Id")
                        Exit While

                    End If

                End While
            End Using
        End Using

        If (bgwConnectToMirrors.CancellationPending = True) Then
            e.Result = "Cancelled"
            Exit Sub
        End If

        ' The save-to category list is refilled on every run, whether or not a mirror matched.
        Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            conn.Open()
            Dim cmd As New SQLiteCommand(conn)
            cmd.CommandText = "SELECT * FROM tblCategories WHERE IsActive=1 ORDER BY OrderInList;"
            Using reader As SQLiteDataReader = cmd.ExecuteReader
                If reader.HasRows Then

                    Dim intCount As Integer
                    Dim strPathIndex0 As String = String.Empty

                    ' The list is filled on the UI thread, which owns the controls.
                    Me.Invoke(DirectCast(Sub() cmbCategories.Items.Clear(), Action))
                    intCount = 0
                    While reader.Read()
                        If (bgwConnectToMirrors.CancellationPending = True) Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If

                        If intCount = 0 Then
                            strPathIndex0 = reader("Path")
                        End If
                        ' Me.Invoke waits until the UI thread has run the lambda, so the captured
                        ' reader row and intCount are still the current ones when it executes.
                        ' Items are ListItem objects holding the Title as text and the Id as
                        ' value.
                        Me.Invoke(DirectCast(Sub() cmbCategories.Items.Insert(intCount, New System.Web.UI.WebControls.ListItem(reader("Title"), reader("Id"))), Action))

                        ' The default category is selected and its path shown. strPathIndex0 keeps
                        ' the first row's path for subFixCmbCategories in case no row is marked
                        ' default.
                        If reader("IsDefault") = True Then
                            Me.Invoke(DirectCast(Sub() cmbCategories.SelectedIndex = intCount, Action))
                            Me.Invoke(DirectCast(Sub() txtShowSaveToPath.Text = reader("Path"), Action))
                        End If
                        intCount += 1

                    End While
                    Me.Invoke(DirectCast(Sub() subFixCmbCategories(strPathIndex0), Action))

                End If
            End Using
        End Using

        ' With no active categories the combo box is left as it was, and only the size is
        ' returned.
        e.Result = decFileSizeFound

    End Sub

    ''' <summary>
    ''' Status messages for the mirror probe: a generic text for the first mirror and the mirror Id
    ''' for each later one.
    ''' </summary>
    Private Sub bgwConnectToMirrors_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwConnectToMirrors.ProgressChanged

        Select Case e.ProgressPercentage
            Case 1
                lblSearchFileLog.Text = "در حال اتصال به سرور ..."
            Case 2
                lblSearchFileLog.Text = "در حال اتصال به سرور شماره‌ی " & e.UserState & " ..."
        End Select

    End Sub

    Private Sub bgwConnectToMirrors_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwConnectToMirrors.RunWorkerCompleted

        If e.Result.ToString = "Cancelled" Then
            Exit Sub
        End If

        ' Sizes above 100 bytes and the -2 captcha marker count as success. A 0 (no mirror
        ' matched) or a tiny response goes to the error branch.
        Dim decResultFound As Decimal = CType(e.Result, Decimal)
        If decResultFound > 100 Or decResultFound = -2 Then

            subEnablePanel("SearchFileSuccess")

            ' The two checkboxes are preset from the user's saved settings each time a file is
            ' found.
            If My.Settings.AutoOpenDownloadedFile Then
                ckbOpenPaperFile.Checked = True
            Else
                ckbOpenPaperFile.Checked = False
            End If

            If My.Settings.AutoCloseDownloadWindow Then
                ckbCloseDownloadWindow.Checked = True
            Else
                ckbCloseDownloadWindow.Checked = False
            End If

            ' In the captcha case the download button carries no size, and the captcha image is
            ' loaded in the background while focus goes to the answer box.
            If decResultFound = -2 Then
                prtIsCaptchaNeeded = True
                btnDownloadFile.Text = "  دانلود مقاله  "
                imgCaptchaLoading.Visible = True
                imgCaptchaCode.Visible = False
                txtCaptchaCode.Focus()
                If bgwLoadCaptcha.IsBusy = False Then
                    bgwLoadCaptcha.RunWorkerAsync()
                End If
            Else

                prtIsCaptchaNeeded = False
                subSetDownloadPanelWithoutCaptcha()

                ' Bytes are converted to KB, and to MB with two decimals once the value reaches
                ' 1024 KB. Decimal.Round rounds halves to even. For example, 1536000 bytes gives
                ' 1500 KB, which is at least 1024, so 1500/1024 gives 1.46 MB.
                decResultFound = Decimal.Round(decResultFound / 1024)
                If decResultFound < 1024 Then
                    btnDownloadFile.Text = "  دانلود مقاله  " & "(" & decResultFound & " کیلوبایت)"
                Else
                    decResultFound = Decimal.Round(decResultFound / 1024, 2)
                    btnDownloadFile.Text = "  دانلود مقاله  " & "(" & decResultFound & " مگابایت)"
                End If

            End If

            ' This loop ends once the statistics row is updated or the update fails.
            ' GlobalVars.isDatabaseLocked serialises writers, and each wait is a random 10 to 299
            ' ms. It runs on the UI thread, so the form does not respond while it waits.
            Do

                Try

                    While GlobalVars.isDatabaseLocked = True
                        If e.Result.ToString = "Cancelled" Then
                            Exit Sub
                        End If
                        Dim _rndWaitTime As New Random
                        Thread.Sleep(_rndWaitTime.Next(10, 300))
                    End While

                    ' The flag is taken before the connection opens and is released after the
                    ' Using block, so other writers that poll it wait for the whole update.
                    GlobalVars.isDatabaseLocked = True

                    Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)

                        conn.Open()
                        Dim cmd As New SQLiteCommand(conn)
                        ' Both counters on the single statistics row Id 1 are increased together.
                        ' If that row is missing, nothing is updated and no error is raised.
                        cmd.CommandText = "Update tblStatistics SET NumOfSuccessfulFileSearches = NumOfSuccessfulFileSearches + 1, NumOfSuccessfulFileSearchesTemp = NumOfSuccessfulFileSearchesTemp + 1 WHERE Id = 1;"
                        cmd.ExecuteNonQuery()

                    End Using

                    GlobalVars.isDatabaseLocked = False

                    Exit Do 'Exit Loop Because Record is Updated Successfully

                Catch exp As Exception
                    ' The flag is released and the update dropped, so a failed update neither
                    ' blocks other writers nor repeats without end.
                    GlobalVars.isDatabaseLocked = False
                    Exit Do
                End Try
            Loop

        Else
            ' Nothing usable was found, so Retry is shown and made the Enter key's button.
            btnCloseWindow.Visible = False
            btnRetry1.Visible = True
            Me.AcceptButton = btnRetry1
            btnRetry1.Focus()
            subEnablePanel("SearchFileError")

        End If


    End Sub

#End Region

    ''' <summary>
    ''' A retry starts again from the server search, reusing the DOI already held in prtDOI.
    ''' </summary>
    Private Sub btnRetry1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRetry1.Click
        subFetchDownloadPage()
    End Sub

    Private Sub btnCloseWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseWindow.Click
        Me.Close()
    End Sub

    Private Sub btnCloseWindow2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseWindow2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Falls back to the first category and its path when no default row was selected. It does
    ''' nothing when the list is empty or a selection already exists.
    ''' </summary>
    Private Sub subFixCmbCategories(ByVal strPathIndex0 As String)

        If cmbCategories.SelectedIndex = -1 And cmbCategories.Items.Count > 0 Then
            cmbCategories.SelectedIndex = 0
            txtShowSaveToPath.Text = strPathIndex0
        End If

    End Sub

End Class
