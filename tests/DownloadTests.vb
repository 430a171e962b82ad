Imports System.IO
Imports System.Net
Imports Xunit

Public Class DownloadTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder name from a fresh
    ''' GUID. The folder is only named here and stored as the category path.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "cytatro-downloads-" & Guid.NewGuid.ToString("N"))

    ''' <summary>Fresh tables and one default category whose folder is a Unix path.</summary>
    Private Sub FreshTablesAndCategory()
        FreshTables()
        ' Category 1 is both default and active, and it is the one the downloads below are filed
        ' under, as the later check of Category '1' in tblPapers shows.
        Scalar("INSERT INTO tblCategories (Id, Title, TitleTemp, Path, PathTemp, OrderInList, OrderInListTemp, IsDefault, IsActive, IsActiveTemp, IsTemp) VALUES (1, 'Unreads', 'Unreads', '" & folder & "', '" & folder & "', 1, 1, 1, 1, 1, 0);")
    End Sub

    ''' <summary>Searches as the main form does and waits for the file search to end.</summary>
    Private Function FindFile(ByVal doi As String, Optional ByVal beforeShow As Action(Of PaperSearch) = Nothing) As PaperSearch
        Dim window As New PaperSearch(doi)
        ' beforeShow runs before Show, so handlers it attaches see the window's first work, such
        ' as the first fill of the category list.
        If beforeShow IsNot Nothing Then beforeShow(window)
        window.Show()
        ' A search counts as finished only when a result panel is visible and both the abstract
        ' worker and the mirror worker are idle. Otherwise later assertions could see their
        ' results half done.
        Assert.True(PumpUntil(Function() (window.pnlSearchFileSuccess.Visible OrElse window.pnlSearchFileError.Visible) AndAlso Not window.bgwFetchAbstract.IsBusy AndAlso Not window.bgwConnectToMirrors.IsBusy))
        Return window
    End Function

    Private Function Download(ByVal window As PaperSearch) As String
        window.btnDownloadFile.PerformClick()
        ' The wait also ends if the window disposes itself, which happens when auto-close is
        ' ticked. The saved path is then read from the third save-path box.
        Assert.True(PumpUntil(Function() window.pnlDownloadFileCompleted.Visible OrElse window.IsDisposed))
        Return window.txtShowSaveToPath3.Text
    End Function

    ''' <summary>
    ''' The expected bytes are fetched from the same address with WebClient, so the saved file can
    ''' be compared byte for byte.
    ''' </summary>
    Private Function StandInFile(ByVal url As String) As Byte()
        Using client As New WebClient()
            Return client.DownloadData(url)
        End Using
    End Function

    <Fact>
    Public Sub DirectDownloadSavesTheFileIntoTheCategoryFolder()
        FreshTablesAndCategory()
        Dim saved As New List(Of String)
        OnUiThread(Sub()
                       ' The category list is filled on the window's own thread.
                       Dim filledElsewhere As Boolean = False
                       ' The handler records whether any selection change on the category combo
                       ' ran off the UI thread. It is attached before Show, so it also sees the
                       ' first fill.
                       Dim first As PaperSearch = FindFile("10.5555/cyt.2015.001", Sub(w) AddHandler w.cmbCategories.SelectedIndexChanged, Sub() filledElsewhere = filledElsewhere OrElse w.InvokeRequired)
                       Assert.False(filledElsewhere)
                       Assert.Contains("118", first.btnDownloadFile.Text)
                       ' A category renamed through Edit Categories shows in the list once the dialog returns.
                       AnswerNextDialog(Sub(dialog)
                                            Dim editing As EditCategories = CType(dialog, EditCategories)
                                            Assert.True(PumpUntil(Function() editing.lsbCategories.Items.Count = 1))
                                            editing.txtTitle.Text = "Read later"
                                            editing.btnSaveChanges.PerformClick()
                                        End Sub)
                       first.btnEditCategory.PerformClick()
                       ' The combo is read straight after the click returns, so the renamed title
                       ' must already be reloaded into it.
                       Assert.Equal("Read later", first.cmbCategories.Items(0).ToString())
                       saved.Add(Download(first))
                       first.Close()
                       ' The second download opens the file and closes the window by itself.
                       Dim second As PaperSearch = FindFile("10.5555/cyt.2015.001")
                       ' A second search for the same DOI saves beside the first file. The checks
                       ' after the UI block expect the name with " (2)" added, while the first
                       ' file keeps the bare title.
                       second.ckbOpenPaperFile.Checked = True
                       second.ckbCloseDownloadWindow.Checked = True
                       saved.Add(Download(second))
                       Assert.True(PumpUntil(Function() second.IsDisposed))
                       ' Ticking close-window is expected to set AutoCloseDownloadWindow. Both
                       ' boxes are unticked afterwards so their settings do not carry into other
                       ' tests.
                       Assert.True(Global.Cytatro.My.MySettings.Default.AutoCloseDownloadWindow)
                       second.ckbOpenPaperFile.Checked = False
                       second.ckbCloseDownloadWindow.Checked = False
                   End Sub)
        Assert.Equal(Path.Combine(folder, "Fast Retrieval of Scientific Papers by Identifier.pdf"), saved(0))
        Assert.Equal(Path.Combine(folder, "Fast Retrieval of Scientific Papers by Identifier (2).pdf"), saved(1))
        Assert.Equal(StandInFile("http://files.articles-server.example/pdf/10.5555-cyt.2015.001.pdf"), File.ReadAllBytes(saved(0)))
        ' The FileName read back is the second download's name, and Category holds the Id of the
        ' category from the seed.
        Assert.Equal("Fast Retrieval of Scientific Papers by Identifier (2).pdf", Scalar("SELECT FileName FROM tblPapers"))
        Assert.Equal("1", Scalar("SELECT Category FROM tblPapers"))
        ' Each search-and-download adds one to the statistics and to the use counts of server 1
        ' and mirror 1, so two runs give 2 everywhere.
        Assert.Equal(2L, Scalar("SELECT NumOfSuccessfulDownloads FROM tblStatistics"))
        Assert.Equal(2L, Scalar("SELECT NumOfSuccessfulFileSearches FROM tblStatistics"))
        Assert.Equal(2L, Scalar("SELECT NumOfUses FROM tblServers WHERE Id = 1"))
        Assert.Equal(2L, Scalar("SELECT NumOfUses FROM tblMirrors WHERE Id = 1"))
        ' The second file must reach the explorer.exe program on PATH, which appends any argument
        ' not starting with /select to opened.txt. The wait is raised to 10 here.
        Assert.True(PumpUntil(Function() OpenedAddresses().Contains(saved(1)), 10))
    End Sub

    <Fact>
    Public Sub CaptchaDownloadRefusesAWrongCodeAndTakesTheRightOne()
        FreshTablesAndCategory()
        OnUiThread(Sub()
                       Dim window As PaperSearch = FindFile("10.5555/cyt.2015.002")
                       ' The captcha loads in its own worker after the search, so the session id
                       ' is read only once the image shows and the worker is idle.
                       Assert.True(PumpUntil(Function() window.imgCaptchaCode.Visible AndAlso Not window.bgwLoadCaptcha.IsBusy))
                       Dim firstSession As String = window.prtSciHubPHPSESSID
                       window.txtCaptchaCode.Text = "WRONG"
                       window.btnDownloadFile.PerformClick()
                       Assert.True(PumpUntil(Function() window.lblCaptchaMsg.Text <> "" AndAlso window.imgCaptchaCode.Visible AndAlso Not window.bgwLoadCaptcha.IsBusy))
                       Assert.Equal("کد وارد شده اشتباه است، لطفاً دوباره تلاش کنید", window.lblCaptchaMsg.Text)
                       ' A wrong code must bring the error text and a new captcha under a new
                       ' session id.
                       Assert.NotEqual(firstSession, window.prtSciHubPHPSESSID)
                       ' The captcha window, activated again while no other window has loaded a captcha, keeps its own.
                       Dim direct As PaperSearch = FindFile("10.5555/cyt.2015.001")
                       Assert.True(PumpUntil(Function() Form.ActiveForm Is direct))
                       Dim captchaReloading As Boolean? = Nothing
                       ' A nullable Boolean tells "not yet activated" apart from "activated with
                       ' no reload". The handler samples IsBusy at the moment of activation.
                       AddHandler window.Activated, Sub() captchaReloading = window.bgwLoadCaptcha.IsBusy
                       window.Activate()
                       Assert.True(PumpUntil(Function() captchaReloading.HasValue))
                       Assert.False(captchaReloading.Value)
                       ' The right code is taken from the last received line for the current
                       ' session, "captcha PHPSESSID=<id> ...". The code is the text after
                       ' "code=", hence the offset of 5, the length of "code=".
                       Dim line As String = File.ReadAllLines(ReceivedFile).Last(Function(l) l.StartsWith("captcha PHPSESSID=" & window.prtSciHubPHPSESSID & " "))
                       window.txtCaptchaCode.Text = line.Substring(line.IndexOf("code=") + 5)
                       Dim saved As String = Download(window)
                       Dim pdf As String = File.ReadAllText(saved)
                       Assert.StartsWith("%PDF-1.4", pdf)
                       Assert.Contains("(DOI 10.5555/cyt.2015.002) Tj", pdf)
                       ' A window with a direct file loads no captcha when it is activated again.
                       Dim reloading As Boolean? = Nothing
                       AddHandler direct.Activated, Sub() reloading = direct.bgwLoadCaptcha.IsBusy
                       window.Activate()
                       ' The captcha window is made active first, so activating the direct window
                       ' afterwards raises a real Activated event.
                       Assert.True(PumpUntil(Function() Form.ActiveForm Is window))
                       direct.Activate()
                       Assert.True(PumpUntil(Function() reloading.HasValue))
                       Assert.False(reloading.Value)
                       direct.Close()
                       window.Close()
                   End Sub)
        ' Mirror 2 ends with one use after both the wrong and the right code attempts.
        Assert.Equal(1L, Scalar("SELECT NumOfUses FROM tblMirrors WHERE Id = 2"))
    End Sub

    <Fact>
    Public Sub PausedDownloadResumesFromWhereItStopped()
        FreshTablesAndCategory()
        OnUiThread(Sub()
                       Dim window As PaperSearch = FindFile("10.5555/cyt.2015.001")
                       window.btnDownloadFile.PerformClick()
                       ' Pause is clicked once some progress shows, so part of the file is already
                       ' written.
                       Assert.True(PumpUntil(Function() window.prbDownloadFile.Value > 0))
                       window.btnPauseDownload.PerformClick()
                       Assert.True(PumpUntil(Function() Not window.bgwDownloadFile.IsBusy))
                       Assert.False(window.pnlDownloadFileCompleted.Visible)
                       ' prtResumeDownloadPointer keeps the point reached. It must lie between 1
                       ' and 120000, and the same button then resumes the download, which must
                       ' still produce the whole file.
                       Dim kept As Integer = window.prtResumeDownloadPointer
                       Assert.InRange(kept, 1, 120000)
                       window.btnPauseDownload.PerformClick()
                       Assert.True(PumpUntil(Function() window.pnlDownloadFileCompleted.Visible))
                       Assert.Equal(StandInFile("http://files.articles-server.example/pdf/10.5555-cyt.2015.001.pdf"), File.ReadAllBytes(window.txtShowSaveToPath3.Text))
                       window.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub MissingFileAndTimedOutServerShowTheirPanels()
        FreshTablesAndCategory()
        OnUiThread(Sub()
                       Dim missing As PaperSearch = FindFile("10.5555/cyt.2016.004")
                       ' Two kinds of error are told apart. A missing file shows Close and no
                       ' Retry, while a timed-out server shows Retry and no Close.
                       Assert.True(missing.pnlSearchFileError.Visible)
                       Assert.True(missing.btnCloseWindow.Visible)
                       Assert.False(missing.btnRetry1.Visible)
                       missing.Close()
                       Dim slow As PaperSearch = FindFile("10.5555/cyt.2016.003")
                       Assert.True(slow.pnlSearchFileError.Visible)
                       Assert.True(slow.btnRetry1.Visible)
                       Assert.False(slow.btnCloseWindow.Visible)
                       slow.Close()
                       ' A server that cannot be reached, and no active server at all, end on the
                       ' error panel with Retry.
                       For Each change As String In {"UPDATE tblServers SET URL = 'http://library.gone.example/?doi=%%s%%';", "UPDATE tblServers SET IsActive = 0;"}
                           Scalar(change)
                           Dim failed As PaperSearch = FindFile("10.5555/cyt.2015.001")
                           Assert.True(failed.pnlSearchFileError.Visible, change)
                           Assert.True(failed.btnRetry1.Visible)
                           failed.Close()
                       Next
                   End Sub)
        ' None of the failed searches in this test may count as a successful file search.
        Assert.Equal(0L, Scalar("SELECT NumOfSuccessfulFileSearches FROM tblStatistics"))
    End Sub

    <Fact>
    Public Sub SearchAndDownloadFinishWhenTheDatabaseRefusesWrites()
        FreshTablesAndCategory()
        ' Read Only=True makes the database refuse every write, while the search and download must
        ' still finish.
        Global.Cytatro.My.MySettings.Default.CytatroLocalConnectionString &= ";Read Only=True"
        OnUiThread(Sub()
                       ' The search starts from a publisher page address instead of a bare DOI and
                       ' still finds the title.
                       Dim window As PaperSearch = FindFile("www.journals-publisher.example/article/10.5555-cyt.2015.001")
                       Assert.Equal("Fast Retrieval of Scientific Papers by Identifier", window.lblTitle.Text)
                       Assert.True(window.pnlSearchFileSuccess.Visible)
                       Dim saved As String = Download(window)
                       Assert.True(File.Exists(saved))
                       window.Close()
                   End Sub)
        ' The refused writes must not leave the database lock flag set.
        Assert.False(GlobalVars.isDatabaseLocked)
    End Sub
End Class
