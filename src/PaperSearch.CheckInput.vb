' Classifies what the user typed into the search box and decides how the search continues. The
' form's Load handler styles the controls, counts the search in tblStatistics and starts
' bgwCheckInputSearch. That worker decides whether the input is a DOI or a link, checks a link
' with a HEAD request and matches it against tblSupportedSites. Its completion handler either
' shows an error panel or starts bgwFetchMetaDataUsingCrossref for a DOI or bgwFetchDOIUsingLink
' for a supported link, which scrapes a DOI from the page with regexes from tblMatchStrings. The
' steps share state through form fields such as prtSearchInput, prtDOI (where "-1" means no DOI
' yet), prtInputType, prtSupportedSiteId and prtErrorMsg, and every database write here waits on
' the shared isDatabaseLocked flag.
Imports System.Data.SQLite
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Threading

Partial Public Class PaperSearch
    Inherits System.Windows.Forms.Form

    ' Control
    Private Sub PaperSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before any of the font assignments below read pfc.Families(0).
        InitMoshYekanFont()

        ' Each worker in this file treats "-1" as "no DOI known yet": with it, bgwCheckInputSearch
        ' classifies the input from scratch, and with any other value it skips straight to
        ' "Success".
        prtDOI = "-1" ' This variable should be reinitialized if the user search more than once
        ' The check runs asynchronously, so the styling below happens while it is in flight; its
        ' progress and completion handlers update the form afterwards on the UI thread.
        subCheckInputSearch()

        ' Setting the panel#Search# label and button fonts and background
        btnRetry1.Font = New System.Drawing.Font(pfc.Families(0), "14")
        btnRetry1.BackColor = System.Drawing.Color.FromArgb(223, 233, 242)
        btnRetry2.Font = New System.Drawing.Font(pfc.Families(0), "14")
        btnRetry2.BackColor = System.Drawing.Color.FromArgb(223, 233, 242)
        btnCloseWindow.Font = New System.Drawing.Font(pfc.Families(0), "14")
        btnCloseWindow.BackColor = System.Drawing.Color.FromArgb(223, 233, 242)
        btnCloseWindow2.Font = New System.Drawing.Font(pfc.Families(0), "14")
        btnCloseWindow2.BackColor = System.Drawing.Color.FromArgb(223, 233, 242)
        lblSaveToCategory.Font = New System.Drawing.Font(pfc.Families(0), "11")
        lblSearchError.Font = New System.Drawing.Font(pfc.Families(0), "14")
        btnEditCategory.Font = New System.Drawing.Font(pfc.Families(0), "9")

        ' Setting the panel#DownloadFile# label and button fonts and background
        btnDownloadFile.Font = New System.Drawing.Font(pfc.Families(0), "14")
        lblPaperFileError.Font = New System.Drawing.Font(pfc.Families(0), "11")
        lblSearchFile.Font = New System.Drawing.Font(pfc.Families(0), "11")
        lblSearchFileLog.Font = New System.Drawing.Font(pfc.Families(0), "11")
        btnOpenPaperFile.Font = New System.Drawing.Font(pfc.Families(0), "14")
        btnOpenPaperFolder.Font = New System.Drawing.Font(pfc.Families(0), "14")

        ' Setting the panel#Searching# buttons fonts and background
        lblLabel1.Font = New System.Drawing.Font(pfc.Families(0), "11")
        lblLabel2.Font = New System.Drawing.Font(pfc.Families(0), "14")
        lblLabel3.Font = New System.Drawing.Font(pfc.Families(0), "11")

        ' Searching
        btnStopSearchInput.Font = New System.Drawing.Font(pfc.Families(0), "14")
        btnStopSearchInput.BackColor = System.Drawing.Color.FromArgb(223, 233, 242)
        lblSearchLog.Font = New System.Drawing.Font(pfc.Families(0), "11")
        lblHelpSearchLink.Font = New System.Drawing.Font(pfc.Families(0), "14")
        lblHelpSearchLink.LinkBehavior = Windows.Forms.LinkBehavior.NeverUnderline

        ' Incrementing the NumOfSearches and NumOfSearchesTemp in tblStatistics
        Do
            ' An exception releases the flag and drops the update, so the loop ends either way.
            Try
                ' Double cheking whether the database is locked or not. Sometimes it happens, that this thread is busy but the worker is called again
                Do While isDatabaseLocked
                    ' Busy-waits while another thread holds isDatabaseLocked, sleeping a random 10
                    ' to 299 ms (Random.Next excludes its upper bound) so that waiters do not all
                    ' retry at the same moment.
                    Dim r As New Random
                    Thread.Sleep(r.Next(10, 300))
                Loop

                ' The flag is only a convention: it guards the writes in this file, which all
                ' follow the same wait, set, write, clear sequence.
                isDatabaseLocked = True ' to ensure when database is locked by a thread, other threads do not block database by accessing it

                Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    conn.Open()
                    Dim command As SQLiteCommand = New SQLiteCommand(conn)
                    ' Both counters live in the row with Id 1; if that row is missing, the update
                    ' changes nothing and raises no error.
                    command.CommandText = "Update tblStatistics SET NumOfSearches = NumOfSearches + 1, NumOfSearchesTemp = NumOfSearchesTemp + 1 WHERE Id = 1;"
                    command.ExecuteNonQuery()
                End Using

                ' The flag is cleared only after the Using block has disposed the connection, so
                ' the next writer never overlaps an open write connection.
                isDatabaseLocked = False ' Release database

                Exit Do
            Catch ex As Exception
                isDatabaseLocked = False
                Exit Do
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Runs every time the form regains focus, including returns from windows opened on top of it.
    ''' The captcha is reloaded only when a captcha has been loaded before (prtCurrentCaptchaLoad is
    ''' not MinValue), the last load differs from the current one, and downloading is still enabled.
    ''' </summary>
    Private Sub PaperSearch_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Loading the new captcha when the user once existed from this window (either for clicking on the other button|link)
        ' And get back the FOCUS on this window (without clicking on captcha, i.e without back to this window from the window which has opend in top of it
        If Not (LastCaptchaLoad = prtCurrentCaptchaLoad) And Not (prtCurrentCaptchaLoad = DateTime.MinValue) And btnDownloadFile.Enabled = True Then
            ' Swaps the old captcha image for the loading animation before the new one arrives.
            imgCaptchaLoading.Visible = True
            imgCaptchaCode.Visible = False
            txtCaptchaCode.Focus()
            ' RunWorkerAsync throws InvalidOperationException on a worker that is already running,
            ' so a focus change during a load is ignored instead.
            If Not bgwLoadCaptcha.IsBusy Then
                bgwLoadCaptcha.RunWorkerAsync()
            End If
        End If

        ' General operations
        If pnlSearchFileSuccess.Visible Then
            ' Editing the categories list in case of any categories (list or order or title) change
            Do
                ' Uses the same lock protocol as the Load handler: on an exception the flag is
                ' released and the category sync is skipped, and the list is still rebuilt below.
                Try
                    ' Double cheking whether the database is locked or not. Sometimes it happens, that this thread is busy but the worker is called again
                    Do While isDatabaseLocked
                        Dim r As New Random
                        Thread.Sleep(r.Next(10, 300))
                    Loop

                    isDatabaseLocked = True ' to ensure when database is locked by a thread, other threads do not block database by accessing it

                    Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        conn.Open()
                        Dim command As SQLiteCommand = New SQLiteCommand(conn)
                        ' Remove the items who are at the opening database time had some and they were deleted from tblCategories
                        command.CommandText = "DELETE FROM tblCategories WHERE IsTemp=1;"
                        ' Rows flagged IsTemp=1 are dropped first, so the copy below only touches
                        ' rows that remain.
                        command.ExecuteNonQuery()

                        ' Update tblCategories values
                        command.CommandText = "Update tblCategories SET TitleTemp=Title,PathTemp=Path,OrderInListTemp=OrderInList,IsActiveTemp=IsActive;"
                        ' Overwrites every row's Temp columns with its committed Title, Path,
                        ' OrderInList and IsActive values, so the Temp set mirrors the current
                        ' state after any edits made in the category window.
                        command.ExecuteNonQuery()
                    End Using

                    isDatabaseLocked = False ' Release database

                    Exit Do
                Catch ex As Exception
                    isDatabaseLocked = False
                    Exit Do
                End Try
            Loop

            ' Clearing first keeps repeated activations from appending the same categories again.
            cmbCategories.Items.Clear()
            Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                conn.Open()
                Dim commandGetSelect As SQLiteCommand = New SQLiteCommand(conn)
                ' Only active categories are listed, and items are inserted at increasing indexes
                ' in OrderInList order, so the combo order matches the table order.
                commandGetSelect.CommandText = "SELECT * FROM tblCategories WHERE IsActive=1 ORDER BY OrderInList;"
                Using reader As SQLiteDataReader = commandGetSelect.ExecuteReader
                    Dim ListItemIndex As Integer = 0
                    Do While reader.Read
                        ' The ListItem keeps Title as its text and Id as its value, and because
                        ' ListItem.ToString returns the text, the combo shows the title.
                        cmbCategories.Items.Insert(ListItemIndex, New System.Web.UI.WebControls.ListItem(reader("Title"), reader("Id")))
                        ' If several rows have IsDefault set, the last one read wins, because each
                        ' match overwrites SelectedIndex.
                        If reader("IsDefault") = True Then
                            cmbCategories.SelectedIndex = ListItemIndex
                        End If
                        ListItemIndex = ListItemIndex + 1
                    Loop
                    ' Without a default the first item is selected; an empty list leaves
                    ' SelectedIndex at -1.
                    If cmbCategories.SelectedIndex = -1 And cmbCategories.Items.Count > 0 Then
                        cmbCategories.SelectedIndex = 0
                    End If
                End Using
            End Using
        End If
    End Sub

    ' Checking the user search input and fetch all the neccerary data using this user search input. All the OBJ init should be done in this function except it is neccercary to reinitialize them later
    Public Sub subCheckInputSearch()
        ' Setting the form
        Me.Text = "Searching ..."
        Me.Icon = My.Resources.app_icon_searching
        ' The searching panel and the echoed input are reset only for a fresh search. When a DOI
        ' is already known, the current panel stays as it is and the worker returns "Success" at
        ' once.
        If prtDOI = "-1" Then
            subEnablePanel("Searching")
            lblSearchInput1.Text = prtSearchInput
        End If

        'Initializing searching up backgroundworker
        If Not bgwCheckInputSearch.IsBusy Then
            bgwCheckInputSearch.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread. Its e.Result string ("Cancelled", "Error", "Error 2" or
    ''' "Success sub 1" to "Success sub 3") is the only signal RunWorkerCompleted uses to pick the
    ''' next step, while messages travel through prtErrorMsg.
    ''' </summary>
    Private Sub bgwCheckInputSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwCheckInputSearch.DoWork
        If bgwCheckInputSearch.CancellationPending Then
            e.Result = "Cancelled"
            Exit Sub
        End If

        ' Resets the site and paper ids so that values from an earlier search cannot carry into
        ' this one.
        If prtDOI = "-1" Then
            prtSupportedSiteId = -1
            prtCurrentPaperId = -1

            ' Checking link/DOI
            bgwCheckInputSearch.ReportProgress(1)
            ' IndexOf returns an Integer, which Visual Basic compares with "-1" numerically. Input
            ' without a dot can be neither a host name nor a DOI (for example "machine learning"),
            ' so it yields "Error 2", which offers Close instead of Retry.
            If prtSearchInput.IndexOf(".") = "-1" Then
                prtErrorMsg = "برای جستجو از عنوان مقاله یا کتاب استفاده نفرمایید، فقط لینک و یا شناسه‌ی DOI مورد قبول هستند. برای توضیحات بیشتر به راهنما مراجعه نمایید."
                e.Result = "Error 2"
            Else
                prtSearchInput = prtSearchInput.Replace("http://dx.doi.org/", "")
                ' Example: "doi: 10.1000/xyz" becomes "DOI: 10.1000/xyz", then "10.1000/xyz".
                ' Only the prefix is uppercased, in whatever case it was typed.
                If prtSearchInput.ToLower.IndexOf("doi") = 0 Then
                    prtSearchInput = "DOI" & prtSearchInput.Substring(3)
                    ' The longer separators are removed first. For example "DOI : 10.1/x" loses
                    ' "DOI : " whole, whereas removing "DOI :" first would leave " 10.1/x" with a
                    ' leading space that fails the "10." test. Replace also acts on later
                    ' occurrences in the string, not only the prefix.
                    prtSearchInput = prtSearchInput.Replace("DOI : ", "").Replace("DOI: ", "").Replace("DOI :", "").Replace("DOI:", "").Replace("DOI ", "")
                    ' Handles a prefix with no separator at all, for example "DOI10.1000/x"
                    ' becomes "10.1000/x".
                    If prtSearchInput.IndexOf("DOI") = 0 Then
                        prtSearchInput = prtSearchInput.Remove(0, 3)
                    End If
                End If

                ' Any input starting with "10." or "10/" counts as a DOI; everything else is
                ' treated as a web address.
                If prtSearchInput.IndexOf("10.") = 0 Or prtSearchInput.IndexOf("10/") = 0 Then
                    ' It is a DOI
                    prtInputType = "DOI"
                    ' Storing the DOI here means later stages skip link scraping and go to
                    ' metadata lookup.
                    prtDOI = prtSearchInput
                    e.Result = "Success"
                    bgwCheckInputSearch.ReportProgress(2)
                Else
                    ' It is not a DOI
                    bgwCheckInputSearch.ReportProgress(3)
                    prtInputType = "Link"

                    If prtSearchInput.IndexOf("http://") = -1 And prtSearchInput.IndexOf("https://") = -1 Then
                        prtSearchInput = "http://" & prtSearchInput
                    End If

                    Try
                        ' A HEAD request with a 10 second timeout only checks that the address
                        ' answers; no body is read. Disposing the response frees the connection,
                        ' and KeepAlive=False stops it from being reused.
                        Dim request = DirectCast(WebRequest.Create(prtSearchInput), HttpWebRequest)
                        request.Timeout = 10000
                        request.Method = "HEAD"
                        request.ServicePoint.Expect100Continue = False
                        request.ProtocolVersion = HttpVersion.Version11
                        request.UserAgent = "Mozilla/5.0 (Windows NT 6.1; WOW64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/45.0.2454.101 Safari/537.36"
                        request.KeepAlive = False
                        ' GetResponse throws a WebException for a non-success status, so reaching
                        ' the next line means the address answered successfully, after any
                        ' redirects.
                        Using response = DirectCast(request.GetResponse(), HttpWebResponse)
                        End Using
                        e.Result = "Success"
                    Catch ex As System.Net.WebException
                        ' When cancellation is pending, the failure is treated as caused by the
                        ' cancel and reported as "Cancelled", not as an error.
                        If bgwCheckInputSearch.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        Else
                            ' Statuses are recognized by the exact exception message text, so each
                            ' branch fires only on that wording. A server that answers 401, 403,
                            ' 405 or 503 is still counted as reachable, and the input goes on to
                            ' the supported-site check.
                            If ex.Message = "The remote server returned an error: (401) Unauthorized." Or ex.Message = "The remote server returned an error: (503) Server Unavailable." Or ex.Message = "The remote server returned an error: (405) Method Not Allowed." Or ex.Message = "The remote server returned an error: (403) Forbidden." Then
                                ' Seems like we need to enable cookies
                                e.Result = "Success"
                            Else
                                ' Error
                                e.Result = "Error"
                                ' Maps known failure messages to user-facing messages in
                                ' prtErrorMsg. Any other message falls to the last branch, which
                                ' appends the raw ex.Message so that it can be reported.
                                If ex.Message = "The operation has timed out" Then
                                    prtErrorMsg = "متاسفانه اینترنت و یا سرور کند هستند !!" & Environment.NewLine & "لطفاً چند لحظه صبر کرده و دوباره تلاش کنید."
                                ElseIf ex.Message = "Invalid URI: The hostname could not be parsed." Or ex.Message = "The remote server returned an error: (502) Bad Gateway." Then
                                    prtErrorMsg = "آدرس مقاله اشتباه است، لطفاً آن را بررسی کرده و دوباره تلاش کنید."
                                ElseIf ex.Message.IndexOf("The remote name could not be resolved:") > -1 Then
                                    prtErrorMsg = "چنین آدرسی پیدا نشد !!" & vbCrLf
                                    prtErrorMsg = prtErrorMsg & "لطفاً از وصل بودن اینترنت و صحیح بودن لینک اطمینان حاصل نموده و دوباره امتحان کنید."
                                ElseIf ex.Message = "The remote server returned an error: (404) Not Found." Then
                                    prtErrorMsg = "آدرس مقاله اشتباه است، لطفاً آن را بررسی کرده و دوباره تلاش کنید."
                                ElseIf ex.Message = "The URI prefix is not recognized." Then
                                    prtErrorMsg = "لطفاً آدرس سایت را به طور کامل وارد نمایید !!"
                                ElseIf ex.Message = "The underlying connection was closed: An unexpected error occurred on a receive." Then
                                    prtErrorMsg = "متاسفانه لینک وارد شده در حال حاضر در دسترس نمی‌باشد " & Environment.NewLine & "لطفاً از وصل بودن اینترنت مطمئن شده و دوباره امتحان کنید."
                                ElseIf ex.Message = "Invalid URI: The format of the URI could not be determined." Then
                                    prtErrorMsg = "آدرس مقاله اشتباه است، لطفاً آن را بررسی کرده و دوباره تلاش کنید."
                                ElseIf ex.Message = "Invalid URI: The URI is empty." Then
                                    prtErrorMsg = "آدرس مقاله خالی است، لطفاً بازگشته و آن را وارد نمایید."
                                ElseIf ex.Message = "Unable to connect to the remote server" Then
                                    prtErrorMsg = "متاسفانه در حال حاضر سرور پاسخگو نمی‌باشد."
                                Else
                                    prtErrorMsg = "یک خطایی رخ داد که اصلاً معلوم نیست چی هست !!" & vbCrLf
                                    prtErrorMsg = prtErrorMsg & "لطفاً در صورت تکرار، توضیح خطا را برای ما ارسال کنید تا فوراً رسیدگی کنیم:." & vbCrLf
                                    prtErrorMsg = prtErrorMsg & ex.Message
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' Catches every other failure, such as the exceptions WebRequest.Create
                        ' raises for a malformed or unsupported address, using the same
                        ' cancellation check as above.
                        If bgwCheckInputSearch.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        Else
                            e.Result = "Error"
                            If ex.Message = "Invalid URI: The hostname could not be parsed." Or ex.Message = "The remote server returned an error: (502) Bad Gateway." Then
                                prtErrorMsg = "آدرس و یا شناسه‌ی مقاله اشتباه است، لطفاً آن را بررسی کرده و دوباره تلاش کنید."
                            Else
                                prtErrorMsg = "یک خطایی رخ داد که اصلاً معلوم نیست چی هست !!" & vbCrLf
                                prtErrorMsg = prtErrorMsg & "لطفاً در صورت تکرار، توضیح خطا را برای ما ارسال کنید تا فوراً رسیدگی کنیم:." & vbCrLf
                                prtErrorMsg = prtErrorMsg & ex.Message
                            End If
                        End If
                    End Try
                End If
            End If
        Else
            ' With a DOI already set, classification is skipped, and prtInputType keeps the value
            ' from the earlier run, which then chooses the branch below.
            e.Result = "Success"
        End If

        ' Only "Success" goes on; "Error" and "Error 2" pass through unchanged to the completion
        ' handler.
        If e.Result = "Success" Then
            If bgwCheckInputSearch.CancellationPending Then
                e.Result = "Cancelled"
                Exit Sub
            Else
                ' Checking to see if the link input by user belongs to a searchable site. We have done this here coz if the link belongs to a searchable share we have a high chance to get the DOI, and get it faster 
                If prtInputType = "DOI" Then
                    bgwCheckInputSearch.ReportProgress(4)
                    ' "Success sub 1" makes the completion handler start the Crossref metadata
                    ' worker.
                    e.Result = "Success sub 1"
                ElseIf prtInputType = "Link" Then
                    Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        conn.Open()
                        Dim command As SQLiteCommand = New SQLiteCommand(conn)
                        ' Sites are tested by NumOfUses descending, and the first CodeName found
                        ' in the lowercased input wins. So if two code names both appear in a URL,
                        ' the more used site is chosen, and a CodeName stored with uppercase
                        ' letters never matches.
                        command.CommandText = "SELECT * FROM tblSupportedSites ORDER BY NumOfUses DESC;"
                        Dim reader As SQLiteDataReader = command.ExecuteReader()
                        While (reader.Read())
                            If prtSearchInput.ToLower.Contains(reader("CodeName")) Then
                                prtSupportedSiteId = reader("Id")
                                Exit While
                            End If
                        End While
                        ' The reader is not in a Using block, so it is closed here before the
                        ' connection is disposed.
                        reader.Close()
                    End Using

                    ' An unsupported site still returns a "Success" variant; the completion
                    ' handler turns "Success sub 2" into an InvalidPublisher error panel whose
                    ' message suggests searching by DOI.
                    If prtSupportedSiteId = -1 Then
                        prtErrorMsg = "متاسفانه این سایت در حال حاضر پشتیانی نمی‌شود :(" & vbCrLf & vbCrLf
                        prtErrorMsg = prtErrorMsg & "آیا جستجو را با استفاده از شناسه‌ی DOI مقاله نیز امتحان کرده‌اید؟  "
                        prtErrorMsg = prtErrorMsg & "با استفاده از شناسه‌ی DOI می‌توانید مقالات سایت‌هایی که پشتیبانی نمی‌شوند را نیز با احتمال بالایی دانلود نمایید !!"
                        e.Result = "Success sub 2"
                    Else
                        bgwCheckInputSearch.ReportProgress(5)
                        ' "Success sub 3" makes the completion handler start bgwFetchDOIUsingLink
                        ' with the matched prtSupportedSiteId.
                        e.Result = "Success sub 3"
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. The values 1 to 5 are stage codes sent by bgwCheckInputSearch, not
    ''' percentages, and any other value leaves the log text unchanged.
    ''' </summary>
    Private Sub bgwCheckInputSearch_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwCheckInputSearch.ProgressChanged
        Select Case e.ProgressPercentage
            Case 1
                lblSearchLog.Text = "در حال بررسی لینک یا شناسه‌ی وارد شده ..."
            Case 2
                lblSearchLog.Text = "در حال بررسی صحت شناسه‌ی وارد شده ..."
            Case 3
                lblSearchLog.Text = "در حال بررسی صحت لینک وارد شده ..."
            Case 4
                lblSearchLog.Text = "شناسه‌ی وارد شده معتبر است ..."
            Case 5
                lblSearchLog.Text = "لینک وارد شده معتبر است ..."
        End Select
    End Sub
    Private Sub bgwCheckInputSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCheckInputSearch.RunWorkerCompleted
        ' On cancel the form is left as it is; whatever stopped the worker handles the display.
        If e.Result = "Cancelled" Then
            ' User cancelled
            Exit Sub
        Else
            Select Case e.Result
                Case "Error"
                    ' "Error" offers Retry for failures that may pass, such as timeouts, while
                    ' "Error 2" below offers only Close for input that cannot succeed.
                    subEnableSearchError(prtErrorMsg, "BadURL", True, "Retry")
                Case "Error 2"
                    subEnableSearchError(prtErrorMsg, "BadURL", True, "CloseWindow")
                Case "Success sub 1"
                    lblSearchLog.Text = "بررسی امکان استخراج اطلاعات فایل ..."
                    ' Each worker start is guarded by IsBusy, because RunWorkerAsync on a running
                    ' worker throws.
                    If Not bgwFetchMetaDataUsingCrossref.IsBusy Then
                        bgwFetchMetaDataUsingCrossref.RunWorkerAsync()
                    End If
                Case "Success sub 2"
                    ' Changes the help link to point at DOI searching and hides its icon before
                    ' showing the unsupported-site error.
                    lblHelpSearchLink.Text = "راهنمایی برای یک جستجوی بهتر و سریع‌تر با DOI"
                    imgHelpIcon.Visible = False
                    subEnableSearchError(prtErrorMsg, "InvalidPublisher", True, "CloseWindow")
                Case "Success sub 3"
                    ' The user input url is a supported site, let fetch DOIs
                    lblSearchLog.Text = "در حال استخراج شناسه‌ی لینک ..."
                    If Not bgwFetchDOIUsingLink.IsBusy Then
                        bgwFetchDOIUsingLink.RunWorkerAsync()
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Tries each DOI regex stored for the matched site, in the order the query returns them,
    ''' against the fetched page, and stops at the first whose group 1 matches. The page is fetched
    ''' again for every row tried, so three rows with a match on the third mean three GET requests.
    ''' </summary>
    Private Sub bgwFetchDOIUsingLink_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwFetchDOIUsingLink.DoWork
        If bgwFetchDOIUsingLink.CancellationPending Then
            e.Result = "Cancelled"
            Exit Sub
        End If

        ' Fetching the link html code
        prtFetchedHtmlCode = String.Empty
        ' Reset so that only a row matched in this run gets its NumOfUses increased below.
        prtMatchStringPendingUpdateId = -1

        If prtDOI = "-1" Then
            Dim MatchStringSuccessIndex As Integer = 0
            Dim MatchStringSuccessLastFound As Integer = 0
            Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                conn.Open()
                Dim command As SQLiteCommand = New SQLiteCommand(conn)
                ' The query is built by concatenation; prtSupportedSiteId is an integer taken from
                ' tblSupportedSites.Id by bgwCheckInputSearch.
                command.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type = 'DOI';"
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    Do While reader.Read
                        ' Cancellation is checked once per regex row, before each network request.
                        If bgwFetchDOIUsingLink.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If

                        MatchStringSuccessIndex = reader("StartRange")
                        MatchStringSuccessLastFound = reader("StartRange")
                        Try
                            ' Using cookies, if needed (we have to check it)
                            Dim cookies As CookieContainer = New CookieContainer()
                            Dim request = DirectCast(WebRequest.Create(prtSearchInput), HttpWebRequest)
                            request.CookieContainer = cookies
                            request.ServicePoint.Expect100Continue = False
                            request.ProtocolVersion = HttpVersion.Version11
                            request.UserAgent = "Mozilla/5.0 (Windows NT 6.1; WOW64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/45.0.2454.101 Safari/537.36"
                            request.KeepAlive = False
                            ' Automatic decompression makes ReadToEnd return text even when the
                            ' server sends gzip or deflate content.
                            request.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate
                            request.Timeout = 8000
                            Using response = DirectCast(request.GetResponse(), HttpWebResponse)
                                Dim dataStream As Stream = response.GetResponseStream()
                                Dim reader2 As New StreamReader(dataStream)
                                prtFetchedHtmlCode = reader2.ReadToEnd
                                ' Double quotes become single quotes, so stored regexes must
                                ' expect single-quoted attributes. For example content="10.1000/x"
                                ' becomes content='10.1000/x'.
                                prtFetchedHtmlCode = prtFetchedHtmlCode.Replace(Chr(34), "'")
                            End Using

                            ' Each stored regex must capture the DOI in group 1.
                            Dim reg As New Regex(reader("Regex"))
                            Dim rMatch As System.Text.RegularExpressions.Match = reg.Match(prtFetchedHtmlCode)
                            If rMatch.Success Then
                                e.Result = "Success"
                                ' The captured value is trimmed and URL-decoded, for example
                                ' "10.1000%2Fabc" becomes "10.1000/abc".
                                prtDOI = HttpUtility.UrlDecode(rMatch.Groups(1).Value.Trim)
                                prtMatchStringPendingUpdateId = reader("Id")
                                ' Leaving the loop here means later rows are never tried, and the
                                ' Using blocks close the reader and the connection.
                                Exit Do
                            End If
                        Catch ex As System.Net.WebException
                            If bgwFetchDOIUsingLink.CancellationPending Then
                                e.Result = "Cancelled"
                                Exit Sub
                            Else
                                ' A 401 or 403 response still carries a page body in ex.Response,
                                ' so the same regex is tried on that body.
                                If ex.Message = "The remote server returned an error: (401) Unauthorized." Or ex.Message = "The remote server returned an error: (403) Forbidden." Then
                                    ' Now try with different regex in response StreamReader
                                    Dim dataStream As Stream = ex.Response.GetResponseStream()
                                    Dim reader3 As New StreamReader(dataStream)
                                    prtFetchedHtmlCode = reader3.ReadToEnd
                                    ' Closes the error response once its body has been read.
                                    ex.Response.Close()
                                    prtFetchedHtmlCode = prtFetchedHtmlCode.Replace(Chr(34), "'")

                                    Dim RegEx2 As New Regex(reader("Regex"))
                                    Dim rMatch2 As System.Text.RegularExpressions.Match = RegEx2.Match(prtFetchedHtmlCode)
                                    If rMatch2.Success Then
                                        e.Result = "Success"
                                        prtDOI = HttpUtility.UrlDecode(rMatch2.Groups(1).Value.Trim)
                                        prtMatchStringPendingUpdateId = reader("Id")
                                        Exit Do
                                    End If
                                Else
                                    ' This value is overwritten if a later row matches or fails
                                    ' differently, so the final result reflects the last row
                                    ' tried.
                                    e.Result = "Error 1"
                                    If ex.Message = "The operation has timed out." Or ex.Message = "The operation has timed out" Then
                                    End If
                                End If
                            End If

                        Catch ex As Exception
                            If bgwFetchDOIUsingLink.CancellationPending Then
                                e.Result = "Cancelled"
                                Exit Sub
                            Else
                                ' A non-web failure, such as an invalid regex pattern, marks the
                                ' run as "Error" and moves on to the next row.
                                e.Result = "Error"
                            End If
                        End Try
                    Loop
                End Using

            End Using
        Else
            ' A DOI that is already known needs no scraping.
            e.Result = "Success"
        End If
        ' e.Result starts as Nothing, which Visual Basic treats as equal to "". So when no row
        ' matched and none threw, including a site with no DOI rows at all, the result becomes
        ' "Error 2".
        If prtSupportedSiteId > -1 And prtDOI = "-1" And e.Result = "" Then
            e.Result = "Error 2"
        End If

        ' Incrementing the NumOfUses in tblMatchStrings
        If prtMatchStringPendingUpdateId > -1 Then
            Do
                Try
                    ' Double cheking whether the database is locked or not. Sometimes it happens, that this thread is busy but the worker is called again
                    Do While isDatabaseLocked
                        ' Unlike the other wait loops, this one honours cancellation. Returning
                        ' here leaves the flag alone because it has not been taken yet, but the
                        ' result becomes "Cancelled" even though a DOI was found.
                        If bgwFetchDOIUsingLink.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Random
                        Thread.Sleep(r.Next(10, 300))
                    Loop

                    isDatabaseLocked = True ' to ensure when database is locked by a thread, other threads do not block database by accessing it

                    Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        conn.Open()
                        Dim command As SQLiteCommand = New SQLiteCommand(conn)
                        ' prtMatchStringPendingUpdateId is an integer taken from
                        ' tblMatchStrings.Id, so the concatenated statement targets exactly that
                        ' row.
                        command.CommandText = "Update tblMatchStrings SET NumOfUses=NumOfUses+1 WHERE Id=" & prtMatchStringPendingUpdateId & ";"
                        command.ExecuteNonQuery()
                    End Using

                    isDatabaseLocked = False ' Release database

                    Exit Do
                Catch ex As Exception
                    ' A failed update only loses the usage count; the DOI and e.Result set above
                    ' are kept.
                    isDatabaseLocked = False
                    Exit Do
                End Try
            Loop
        End If
    End Sub
End Class
