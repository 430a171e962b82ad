' Part of the paper search form that holds the form's download state and paper metadata, switches
' its searching, success and error panels, and logs failed searches to a local SQLite database.
' Closing the form asks every background worker to cancel. Each worker stops only if its own
' DoWork checks CancellationPending. subEnableSearchError fills in the error panel, then records
' the search input in tblFailedSearches if no row for that input exists yet. It holds a shared
' lock flag while it writes. subEnablePanel chooses which panels are shown from a case string, and
' unknown strings change nothing.
Imports System.Data.SQLite

Partial Class PaperSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Like every property in this file, this one reads and writes its backing field directly. It
    ''' does no checks and raises no change event.
    ''' </summary>
    Public Property prtServerStream() As String
        Get
            Return strServerStream
        End Get
        Set(ByVal value As String)
            strServerStream = value
        End Set
    End Property

    Public Property prtCurrentServer() As Integer
        Get
            Return intCurrentServer
        End Get
        Set(ByVal value As Integer)
            intCurrentServer = value
        End Set
    End Property

    Public Property prtCurrentMirror() As Integer
        Get
            Return intCurrentMirror
        End Get
        Set(ByVal value As Integer)
            intCurrentMirror = value
        End Set
    End Property

    Public Property prtSupportedSiteId() As Integer
        Get
            Return intCurrentSupportedSite
        End Get
        Set(ByVal value As Integer)
            intCurrentSupportedSite = value
        End Set
    End Property

    Public Property prtCurrentPaperId() As Integer
        Get
            Return intCurrentPaperId
        End Get
        Set(ByVal value As Integer)
            intCurrentPaperId = value
        End Set
    End Property

    Public Property prtUrlToReadFileFrom() As String
        Get
            Return strUrlToReadFileFrom
        End Get
        Set(ByVal value As String)
            strUrlToReadFileFrom = value
        End Set
    End Property

    Public Property prtFileName() As String
        Get
            Return strFileName
        End Get
        Set(ByVal value As String)
            strFileName = value
        End Set
    End Property

    Public Property prtResumeDownloadPointer() As Integer
        Get
            Return intResumeDownloadPointer
        End Get
        Set(ByVal value As Integer)
            intResumeDownloadPointer = value
        End Set
    End Property

    Public Property prtTitle() As String
        Get
            Return strTitle
        End Get
        Set(ByVal value As String)
            strTitle = value
        End Set
    End Property

    Public Property prtFirstPage() As String
        Get
            Return strFirstPage
        End Get
        Set(ByVal value As String)
            strFirstPage = value
        End Set
    End Property

    Public Property prtLastPage() As String
        Get
            Return strLastPage
        End Get
        Set(ByVal value As String)
            strLastPage = value
        End Set
    End Property

    Public Property prtPublisher() As String
        Get
            Return strPublisher
        End Get
        Set(ByVal value As String)
            strPublisher = value
        End Set
    End Property

    Public Property prtAuthor() As String
        Get
            Return strAuthor
        End Get
        Set(ByVal value As String)
            strAuthor = value
        End Set
    End Property

    Public Property prtVolume() As String
        Get
            Return strVolume
        End Get
        Set(ByVal value As String)
            strVolume = value
        End Set
    End Property

    Public Property prtIssue() As String
        Get
            Return strIssue
        End Get
        Set(ByVal value As String)
            strIssue = value
        End Set
    End Property

    Public Property prtConference() As String
        Get
            Return strConference
        End Get
        Set(ByVal value As String)
            strConference = value
        End Set
    End Property

    Public Property prtJournal() As String
        Get
            Return strJournal
        End Get
        Set(ByVal value As String)
            strJournal = value
        End Set
    End Property

    Public Property prtISSN() As String
        Get
            Return strISSN
        End Get
        Set(ByVal value As String)
            strISSN = value
        End Set
    End Property

    Public Property prtISBN() As String
        Get
            Return strISBN
        End Get
        Set(ByVal value As String)
            strISBN = value
        End Set
    End Property

    Public Property prtDateMonth() As String
        Get
            Return strDateMonth
        End Get
        Set(ByVal value As String)
            strDateMonth = value
        End Set
    End Property

    Public Property prtDateYear() As String
        Get
            Return strDateYear
        End Get
        Set(ByVal value As String)
            strDateYear = value
        End Set
    End Property

    Public Property prtMatchStringPendingUpdateId() As Integer
        Get
            Return intMatchStringPendingUpdateId
        End Get
        Set(ByVal value As Integer)
            intMatchStringPendingUpdateId = value
        End Set
    End Property

    Public Property prtCancelDownloadFile() As Boolean
        Get
            Return bitCancelDownloadFile
        End Get
        Set(ByVal value As Boolean)
            bitCancelDownloadFile = value
        End Set
    End Property

    Public Property prtFetchedHtmlCode() As String
        Get
            Return strFetchedHtmlCode
        End Get
        Set(ByVal value As String)
            strFetchedHtmlCode = value
        End Set
    End Property

    Public Property prtIsCaptchaNeeded() As Boolean
        Get
            Return bitIsCaptchaNeeded
        End Get
        Set(ByVal value As Boolean)
            bitIsCaptchaNeeded = value
        End Set
    End Property

    Public Property prtSciHubPHPSESSID() As String
        Get
            Return strSciHubPHPSESSID
        End Get
        Set(ByVal value As String)
            strSciHubPHPSESSID = value
        End Set
    End Property

    Public Property prtCurrentCaptchaLoad() As DateTime
        Get
            Return dteCurrentCaptchaLoad
        End Get
        Set(ByVal value As DateTime)
            dteCurrentCaptchaLoad = value
        End Set
    End Property

    ''' <summary>
    ''' CancelAsync only sets CancellationPending and returns at once, so the form does not wait for
    ''' work in progress. Each worker must have WorkerSupportsCancellation enabled, or this call
    ''' throws InvalidOperationException.
    ''' </summary>
    Private Sub PaperSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        bgwFetchDownloadPage.CancelAsync()
        bgwConnectToMirrors.CancelAsync()
        bgwDownloadFile.CancelAsync()
        bgwFetchDOIUsingLink.CancelAsync()
        bgwCheckInputSearch.CancelAsync()
        bgwFetchAbstract.CancelAsync()
        bgwFetchMetaDataUsingCrossref.CancelAsync()
    End Sub

    ''' <summary>
    ''' Closing the form raises FormClosing, so this button also sends the cancel request to every
    ''' worker.
    ''' </summary>
    Private Sub btnStopSearchInput_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStopSearchInput.Click
        Close()
    End Sub

    ''' <summary>
    ''' Shows the file-loading panel and hides the file-success panel. The file search therefore
    ''' stays pending until subEnablePanel switches it to the success, error or timeout state.
    ''' </summary>
    Public Sub subEnableSearchSuccess()
        Icon = My.Resources.app_icon_successful
        pnlSearching.Visible = False
        pnlSearchSuccess.Visible = True
        pnlSearchFileLoading.Visible = True
        pnlSearchFileSuccess.Visible = False
        pnlSearchError.Visible = False
    End Sub

    Private Sub lblHelpSearchLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblHelpSearchLink.LinkClicked
        OpenWithDesktop(My.Settings.WebsiteURL & "/cytatroplus/help?q=searchdoi")
    End Sub

    ''' <summary>
    ''' strErrorType chooses which flag column is set to 1 in the failed-search row, and an unknown
    ''' type inserts nothing. strButton is "Retry" or "CloseWindow"; any other value leaves both
    ''' buttons as they were.
    ''' </summary>
    Public Sub subEnableSearchError(ByVal strErrorMsg As String, ByVal strErrorType As String, ByVal bitIsShowSearchInput As Boolean, ByVal strButton As String)
        Me.Text = "Error !!"
        Icon = My.Resources.app_icon_error
        pnlSearching.Visible = False
        pnlSearchError.Visible = True
        If bitIsShowSearchInput Then
            ' Input longer than 100 characters is cut to its first 99 characters plus " ...". For
            ' example, a 150-character URL shows 99 characters and the ellipsis, while a URL of
            ' exactly 100 characters is shown whole.
            If prtSearchInput.Length > 100 Then
                lblSearchError.Text = prtSearchInput.Substring(0, 99) & " ..." & Environment.NewLine
            Else
                lblSearchError.Text = prtSearchInput & Environment.NewLine
            End If
        End If
        ' The message is appended to the label. When the input is not shown, it follows whatever
        ' text the label already held.
        lblSearchError.Text &= strErrorMsg
        Select Case strButton
            Case "Retry"
                btnCloseWindow2.Visible = False
                btnRetry2.Visible = True
                ' Making the visible button the AcceptButton lets Enter trigger it without a
                ' click.
                AcceptButton = btnRetry2
                btnRetry2.Focus()
            Case "CloseWindow"
                btnCloseWindow2.Visible = True
                btnRetry2.Visible = False
                AcceptButton = btnCloseWindow2
                btnCloseWindow2.Focus()
        End Select

        ' The count check means each distinct search input is inserted at most once, and later
        ' failures for the same input are not logged again.
        Dim bitIsSearchLogged As Boolean
        Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            conn.Open()
            Dim cmd As New SQLiteCommand(conn)
            cmd.CommandText = "SELECT COUNT(Id) FROM tblFailedSearches WHERE URL = @URL;"
            cmd.Parameters.AddWithValue("@URL", prtSearchInput)
            bitIsSearchLogged = Convert.ToInt32(cmd.ExecuteScalar()) <> 0
        End Using

        If Not bitIsSearchLogged Then
            ' If anything escapes the inner Try, the outer Catch starts the whole attempt again. A
            ' pass that finishes normally leaves through Exit Do.
            Do
                Try
                    ' Waits while another caller holds the shared flag. Random.Next(10, 300) gives
                    ' a pause of 10 to 299 milliseconds, which spreads out callers that wake at
                    ' the same moment.
                    While GlobalVars.isDatabaseLocked
                        Dim rnd As New Random()
                        Threading.Thread.Sleep(rnd.Next(10, 300))
                    End While
                    ' The flag is taken before any insert and cleared afterwards. Other code that
                    ' checks GlobalVars.isDatabaseLocked waits for it.
                    GlobalVars.isDatabaseLocked = True
                    Try
                        ' All three cases write the same columns, with exactly one of the three Is
                        ' flags set to 1.
                        Select Case strErrorType
                            Case "BadURL"
                                Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                    conn.Open()
                                    Dim cmd As New SQLiteCommand(conn)
                                    cmd.CommandText = "INSERT INTO tblFailedSearches (URL, IsBadURL, IsValidPublisherButBadURL, IsInvalidPublisher) VALUES (@URL, 1, 0, 0);"
                                    cmd.Parameters.AddWithValue("@URL", prtSearchInput)
                                    cmd.ExecuteNonQuery()
                                End Using
                            Case "ValidPublisherButBadURL"
                                Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                    conn.Open()
                                    Dim cmd As New SQLiteCommand(conn)
                                    cmd.CommandText = "INSERT INTO tblFailedSearches (URL, IsBadURL, IsValidPublisherButBadURL, IsInvalidPublisher) VALUES (@URL, 0, 1, 0);"
                                    cmd.Parameters.AddWithValue("@URL", prtSearchInput)
                                    cmd.ExecuteNonQuery()
                                End Using
                            Case "InvalidPublisher"
                                Using conn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                    conn.Open()
                                    Dim cmd As New SQLiteCommand(conn)
                                    cmd.CommandText = "INSERT INTO tblFailedSearches (URL, IsBadURL, IsValidPublisherButBadURL, IsInvalidPublisher) VALUES (@URL, 0, 0, 1);"
                                    cmd.Parameters.AddWithValue("@URL", prtSearchInput)
                                    cmd.ExecuteNonQuery()
                                End Using
                        End Select
                    Catch ex As Exception
                        ' Insert failures are caught here, written only to the console and
                        ' otherwise dropped. This lets control reach the line that clears the lock
                        ' flag.
                        Console.Write("Insert Error Log was unsuccessful !!")
                    End Try
                    GlobalVars.isDatabaseLocked = False
                Catch ex As Exception
                    Continue Do
                End Try
                Exit Do
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Puts the download panel into its no-captcha state. The download button is enabled and
    ''' widened, and the captcha input, image, loading image, new-captcha button and message are all
    ''' hidden.
    ''' </summary>
    Private Sub subSetDownloadPanelWithoutCaptcha()
        btnDownloadFile.Enabled = True
        imgLoadingDownload.Visible = False
        btnDownloadFile.Width = 692
        txtCaptchaCode.Visible = False
        btnNewCaptcha.Visible = False
        imgCaptchaCode.Visible = False
        imgCaptchaLoading.Visible = False
        lblCaptchaMsg.Visible = False
    End Sub

    ''' <summary>
    ''' Shows one state of the search-result panels, chosen by strCase. The file cases show fixed
    ''' Persian messages in lblPaperFileError. "Searching" changes only the top-level panels and
    ''' leaves the file panels as they are.
    ''' </summary>
    Public Sub subEnablePanel(ByVal strCase As String)
        Select Case strCase
            Case "SearchFileError"
                pnlSearchFileLoading.Visible = False
                pnlSearchFileSuccess.Visible = False
                pnlSearchFileError.Visible = True
                lblPaperFileError.Text = "متاسفانه در حال حاضر امکان دانلود فایل مقاله وجود ندارد"
            ' A timeout offers Retry in place of the close button, because the server may answer
            ' later. The message is written over two lines.
            Case "SearchFileTimeOut"
                pnlSearchFileSuccess.Visible = False
                pnlSearchFileError.Visible = True
                pnlSearchFileLoading.Visible = False
                btnCloseWindow.Visible = False
                btnRetry1.Visible = True
                AcceptButton = btnRetry1
                btnRetry1.Focus()
                lblPaperFileError.Text = "متاسفانه سرور در حال حاضر پاسخگو نیست" & Environment.NewLine
                lblPaperFileError.Text &= "لطفاً کمی بعد دوباره تلاش کنید"
            ' Resets the download area so the download button shows and the completed and
            ' in-progress panels are hidden. A new download therefore starts from the button.
            Case "SearchFileSuccess"
                pnlShowDownloadButton.Visible = True
                pnlDownloadFileCompleted.Visible = False
                pnlDownloadingFile.Visible = False
                AcceptButton = btnDownloadFile
                btnDownloadFile.Focus()
                pnlSearchFileSuccess.Visible = True
                pnlSearchFileError.Visible = False
                pnlSearchFileLoading.Visible = False
            Case "Searching"
                pnlSearching.Visible = True
                pnlSearchSuccess.Visible = False
                pnlSearchError.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' RunWorkerAsync throws if the worker is already running, so the call is guarded. Clicks made
    ''' while a captcha is loading only show the loading image again.
    ''' </summary>
    Private Sub btnNewCaptcha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewCaptcha.Click
        imgCaptchaLoading.Visible = True
        imgCaptchaCode.Visible = False
        If Not bgwLoadCaptcha.IsBusy Then
            bgwLoadCaptcha.RunWorkerAsync()
        End If
    End Sub
End Class
