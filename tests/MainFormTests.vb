Imports System.IO
Imports Xunit

Public Class MainFormTests
    Private Function OpenMainForm() As Global.Cytatro.Cytatro
        Dim form As New Global.Cytatro.Cytatro
        form.Show()
        ' The opening sync runs in bgwServerOpenSynchronization, and tests start only once it is
        ' idle.
        Assert.True(PumpUntil(Function() Not form.bgwServerOpenSynchronization.IsBusy))
        Return form
    End Function

    Private Sub CloseAndWait(ByVal form As Global.Cytatro.Cytatro)
        form.Close()
        ' Closing runs the close sync. Waiting for IsDisposed lets the database checks after the
        ' UI block see its finished results.
        Assert.True(PumpUntil(Function() form.IsDisposed))
    End Sub

    ''' <summary>
    ''' The seed holds pending Temp statistics, one failed search whose address contains a comma,
    ''' one publisher, and one unsynced paper. The volume is a parameter so a test can put a comma
    ''' into it.
    ''' </summary>
    Private Sub SeedForCloseSync(ByVal volume As String)
        Scalar("UPDATE tblStatistics SET NumOfSearchesTemp = 3, NumOfSuccessfulSearchesTemp = 2, NumOfSuccessfulFileSearchesTemp = 1, NumOfSuccessfulDownloadsTemp = 1 WHERE Id = 1;")
        Scalar("INSERT INTO tblFailedSearches (URL, IsBadURL, IsValidPublisherButBadURL, IsInvalidPublisher) VALUES ('http://a.example/x,y', 1, 0, 0);")
        Scalar("INSERT INTO tblPublishers (Name) VALUES ('Example Science Publishing');")
        Scalar("INSERT INTO tblPapers (URL, PublisherId, DOI, Title, Abstract, Volume, Issue, FirstPage, LastPage, JournalAndConfreneceId, ISSN, ISBN, DateYear, DateMonth, FileName, Category, InsertDate, IsSynced) VALUES ('10.5555/cyt.2015.001', 1, '10.5555/cyt.2015.001', 'Fast Retrieval', 'An abstract', '" & volume & "', '3', '101', '115', -1, '1234-5678', '-1', '2015', '9', '', '', '2015-09-14', 0);")
    End Sub

    <Fact>
    Public Sub CloseSyncSendsEverythingAndClearsWhatTheServerConfirmed()
        FreshTables()
        SeedForCloseSync("12")
        OnUiThread(Sub()
                       Dim form As Global.Cytatro.Cytatro = OpenMainForm()
                       Scalar("UPDATE tblServers SET NumOfUses = 5;")
                       CloseAndWait(form)
                   End Sub)
        Dim received As String = File.ReadAllText(ReceivedFile)
        ' Five statistics values are sent: 3,2,1,1 from the seeded Temp columns, then a fifth 1
        ' matching NumOfApplicationRuns, which ends at 1.
        Assert.Contains("statistics=3,2,1,1,1" & vbLf, received)
        ' The comma inside the failed address is sent as %Comma%, so the line still splits into
        ' four fields.
        Assert.Contains("failedSearches=http://a.example/x%Comma%y,1,0,0" & vbLf, received)
        ' In the paper line, publisher Id 1 is replaced by the publisher's name, and the abstract
        ' is sent as True. Month and year come last, as 9,2015.
        Assert.Contains("papers=10.5555/cyt.2015.001,Example Science Publishing,10.5555/cyt.2015.001,Fast Retrieval,True,12,3,101,115,-1,1234-5678,-1,9,2015" & vbLf, received)
        ' What the server confirmed is cleared: the Temp counters go to zero, failed searches are
        ' deleted and the paper is marked synced.
        Assert.Equal(0L, Scalar("SELECT NumOfSearchesTemp + NumOfSuccessfulSearchesTemp + NumOfSuccessfulFileSearchesTemp + NumOfSuccessfulDownloadsTemp + NumOfApplicationRunsTemp FROM tblStatistics"))
        Assert.Equal(1L, Scalar("SELECT NumOfApplicationRuns FROM tblStatistics"))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM tblFailedSearches"))
        Assert.Equal(1L, Scalar("SELECT IsSynced FROM tblPapers"))
        ' The server's use count, set to 5 after the form opened, ends up in OrderInList, and
        ' NumOfUses goes back to 0.
        Assert.Equal(5L, Scalar("SELECT OrderInList FROM tblServers"))
        Assert.Equal(0L, Scalar("SELECT NumOfUses FROM tblServers"))
    End Sub

    <Fact>
    Public Sub CloseSyncKeepsThePartTheServerRefused()
        FreshDatabase()
        EnsureStarted()
        ' A comma in a paper's volume is not escaped by the close sync, so the server cannot parse the papers.
        SeedForCloseSync("1,2")
        ' Only the papers part is refused. The paper stays unsynced, while the failed searches and
        ' the Temp statistics are still cleared.
        OnUiThread(Sub() CloseAndWait(OpenMainForm()))
        Assert.Equal(0L, Scalar("SELECT IsSynced FROM tblPapers"))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM tblFailedSearches"))
        Assert.Equal(0L, Scalar("SELECT NumOfSearchesTemp FROM tblStatistics"))
    End Sub

    <Fact>
    Public Sub MainFormOpensAndClosesWhenTheDatabaseRefusesWrites()
        FreshDatabase()
        EnsureStarted()
        Global.Cytatro.My.MySettings.Default.CytatroLocalConnectionString &= ";Read Only=True"
        ' Opening and closing the main form must both complete while every database write is
        ' refused.
        OnUiThread(Sub() CloseAndWait(OpenMainForm()))
        Assert.False(GlobalVars.isDatabaseLocked)
    End Sub

    <Fact>
    Public Sub OpenSyncShowsTheAdOrTheUpdateNotice()
        FreshDatabase()
        SetStandIn("AdImage", "http://www.articles.example/CytatroPlus/Ads/banner.png")
        SetStandIn("AdDestination", "http://www.articles.example/sponsor")
        Try
            OnUiThread(Sub()
                           Dim form As Global.Cytatro.Cytatro = OpenMainForm()
                           Assert.True(form.pbxAdsBanner.Visible)
                           Assert.True(PumpUntil(Function() form.pbxAdsBanner.Image IsNot Nothing))
                           Assert.Equal(784, form.pbxAdsBanner.Image.Width)
                           ' OnClick is protected, so it is called through reflection to click the
                           ' banner.
                           GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.pbxAdsBanner, {EventArgs.Empty})
                           CloseAndWait(form)
                           ' With ProgramVersion changed to 1.90, the next opening shows the
                           ' update panel in place of the search panel.
                           SetStandIn("ProgramVersion", "1.90")
                           form = OpenMainForm()
                           Assert.True(form.pnlUpdateAvailable.Visible)
                           Assert.False(form.pnlSearch.Visible)
                           CloseAndWait(form)
                       End Sub)
            ' The sponsor address must reach the explorer.exe program, which appends it to
            ' opened.txt.
            Assert.True(PumpUntil(Function() OpenedAddresses().Contains("http://www.articles.example/sponsor"), 10))
        Finally
            ' Every value changed above, including IsUpdateAvailable, is restored even if an
            ' assertion fails, so other tests see the defaults.
            SetStandIn("ProgramVersion", "1.86")
            SetStandIn("AdImage", "")
            SetStandIn("AdDestination", "")
            Global.Cytatro.My.MySettings.Default.IsUpdateAvailable = False
        End Try
    End Sub

    <Fact>
    Public Sub DonationTakesOnlyAWholeAmount()
        FreshDatabase()
        SetStandIn("DonationEnabled", "True")
        Try
            OnUiThread(Sub()
                           Dim form As Global.Cytatro.Cytatro = OpenMainForm()
                           form.btnMenuDonation.PerformClick()
                           Assert.True(form.rbtDonation9.Enabled)
                           form.rbtDonation9.Checked = True
                           form.txtCustomDonation.Text = "12.5"
                           ' A fractional amount is refused with a Warning message, and no address
                           ' carrying it is ever opened, as the final assertion checks.
                           Assert.Equal("Warning", MessageShownBy(form.btnDonation))
                           form.txtCustomDonation.Text = "1500"
                           ' A whole amount opens the donation page with the amount in its query
                           ' string.
                           form.btnDonation.PerformClick()
                           CloseAndWait(form)
                       End Sub)
            Assert.True(PumpUntil(Function() OpenedAddresses().Contains("http://www.articles.example/CytatroPlus/Donation.aspx?amount=1500"), 10))
            Assert.DoesNotContain(OpenedAddresses(), Function(a) a.Contains("amount=12.5"))
        Finally
            SetStandIn("DonationEnabled", "False")
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseResetReloadsTheTablesAndClearsTheUsersData()
        FreshDatabase()
        EnsureStarted()
        SeedForCloseSync("12")
        Scalar("INSERT INTO tblAuthors (Name) VALUES ('Sara, Ahmadi');")
        Scalar("INSERT INTO tblAuthorsMaps (AuthorId, PaperId) VALUES (1, 1);")
        OnUiThread(Sub()
                       Dim form As Global.Cytatro.Cytatro = OpenMainForm()
                       AnswerNextDialog(Sub(dialog)
                                            ' The InitDatabase dialog is answered by clicking its
                                            ' reset button and then closing it.
                                            CType(dialog, InitDatabase).btnInitDatabase.PerformClick()
                                            dialog.Close()
                                        End Sub)
                       ' The button is shown only under a debugger, as here.
                       form.btnInitDatabase.Visible = True
                       form.btnInitDatabase.PerformClick()
                       form.prtIsServerSynched = True
                       CloseAndWait(form)
                   End Sub)
        ' After the reset, tblMatchStrings holds 27 rows and the counters read zero. The user
        ' tables are empty, while tblPublishers keeps one row.
        Assert.Equal(27L, Scalar("SELECT COUNT(*) FROM tblMatchStrings"))
        Assert.Equal(0L, Scalar("SELECT NumOfSearches + NumOfApplicationRuns + NumOfSearchesTemp FROM tblStatistics"))
        For Each table As String In {"tblPapers", "tblJournalsAndConferences", "tblFailedSearches", "tblAuthors", "tblAuthorsMaps"}
            Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM " & table))
        Next
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblPublishers"))
    End Sub
End Class
