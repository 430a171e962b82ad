Imports Xunit

''' <summary>
''' Drives PaperSearch windows end to end on the shared UI thread against a fresh database whose
''' lookup tables FreshTables has filled, then checks both the finished form and the rows written.
''' Every window is opened through Search, which shows it and pumps messages until the search has
''' settled, so each assertion reads final state. Database checks run only after OnUiThread returns,
''' through Scalar on the connection setting that FreshTables pointed at the new database. The error
''' test also checks which of Retry or Close is offered and which failure flag is logged.
''' </summary>
Public Class SearchTests
    ''' <summary>Opens the search window as the main form does and waits until its workers are done.</summary>
    Private Function Search(ByVal input As String) As PaperSearch
        Dim window As New PaperSearch(input)
        window.Show()
        ' The success panel can appear while the abstract, download-page and mirror workers are
        ' still filling details, so success also waits for all three to be idle; the error panel
        ' ends the wait at once. If 30 seconds pass, Assert.True fails the test.
        Assert.True(PumpUntil(Function() window.pnlSearchError.Visible OrElse (window.pnlSearchSuccess.Visible AndAlso Not window.bgwFetchAbstract.IsBusy AndAlso Not window.bgwFetchDownloadPage.IsBusy AndAlso Not window.bgwConnectToMirrors.IsBusy)))
        Return window
    End Function

    <Fact>
    Public Sub DoiSearchShowsTheDetailsAndSavesThePaper()
        FreshTables()
        OnUiThread(Sub()
                       ' The input starts with a "doi:" prefix, which the search must strip before
                       ' looking up the identifier.
                       Dim window As PaperSearch = Search("doi: 10.5555/cyt.2015.001")
                       Assert.Equal("Fast Retrieval of Scientific Papers by Identifier", window.lblTitle.Text)
                       Assert.Contains("Authors: Sara, Ahmadi ; Reza, Karimi", window.txtPaperDetails.Text)
                       Assert.Contains("Pages: 101 - 115", window.txtPaperDetails.Text)
                       Assert.Contains("Date: September 2015", window.txtPaperDetails.Text)
                       window.Close()
                   End Sub)
        ' The abstract is not shown in these assertions; it is read back from the stored paper row
        ' instead.
        Assert.Equal("We show how a paper found by its DOI can be described and stored in seconds.", Scalar("SELECT Abstract FROM tblPapers WHERE DOI = '10.5555/cyt.2015.001'"))
        Assert.Equal("Journal of Information Retrieval Studies", Scalar("SELECT j.Name FROM tblPapers p JOIN tblJournalsAndConferences j ON j.Id = p.JournalAndConfreneceId"))
        ' Two author-map rows are expected, one for each author listed in the details.
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tblAuthorsMaps"))
        Assert.Equal(1L, Scalar("SELECT NumOfSuccessfulSearches FROM tblStatistics"))
    End Sub

    <Fact>
    Public Sub LinkSearchReadsTheDoiFromTheSupportedSite()
        FreshTables()
        OnUiThread(Sub()
                       ' The link writes the DOI with a dash where the slash belongs, so
                       ' "10.5555-cyt.2015.002" must come back as "10.5555/cyt.2015.002" in
                       ' prtDOI.
                       Dim window As PaperSearch = Search("www.journals-publisher.example/article/10.5555-cyt.2015.002")
                       Assert.Equal("10.5555/cyt.2015.002", window.prtDOI)
                       Assert.Contains("Conference: Proceedings of the Workshop on Digital Libraries", window.txtPaperDetails.Text)
                       Assert.Contains("ISBN: 978-0-00-000000-2", window.txtPaperDetails.Text)
                       window.Close()
                   End Sub)
        ' Reading the DOI from the link should count exactly one use of site 1's DOI match string.
        Assert.Equal(1L, Scalar("SELECT NumOfUses FROM tblMatchStrings WHERE SupportedSiteId = 1 AND Type = 'DOI'"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblPapers WHERE DOI = '10.5555/cyt.2015.002' AND Abstract LIKE 'Files behind%'"))
        ' A proceedings article's venue is stored as a conference, and no journal named "-1".
        Assert.Equal("Proceedings of the Workshop on Digital Libraries:1", Scalar("SELECT group_concat(Name || ':' || Conference) FROM tblJournalsAndConferences"))
    End Sub

    <Fact>
    Public Sub EachErrorShowsItsPanelAndLogsTheInput()
        FreshTables()
        ' Each case pairs an input with whether Retry is offered (otherwise Close is), and with
        ' the flag column expected on its tblFailedSearches row.
        Dim cases = {New With {.Input = "no dot here", .Retry = False, .Column = "IsBadURL"},
                     New With {.Input = "http://www.gone.example/paper", .Retry = True, .Column = "IsBadURL"},
                     New With {.Input = "http://www.unsupported-journals.example/paper", .Retry = False, .Column = "IsInvalidPublisher"},
                     New With {.Input = "http://www.journals-publisher.example/about", .Retry = True, .Column = "IsValidPublisherButBadURL"},
                     New With {.Input = "10.5555/unknown", .Retry = False, .Column = "IsInvalidPublisher"}}
        OnUiThread(Sub()
                       For Each item In cases
                           Dim window As PaperSearch = Search(item.Input)
                           Assert.True(window.pnlSearchError.Visible, item.Input)
                           Assert.Equal(item.Retry, window.btnRetry2.Visible)
                           Assert.Equal(Not item.Retry, window.btnCloseWindow2.Visible)
                           window.Close()
                       Next
                   End Sub)
        For Each item In cases
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblFailedSearches WHERE " & item.Column & " = 1 AND URL LIKE '%" & item.Input.Replace("http://", "") & "'"))
        Next
    End Sub

    <Fact>
    Public Sub SearchingTheSameDoiAgainUpdatesThePaper()
        FreshTables()
        OnUiThread(Sub()
                       ' The same DOI is searched twice, first bare and then through a resolver
                       ' link.
                       Search("10.5555/cyt.2015.001").Close()
                       Search("http://dx.doi.org/10.5555/cyt.2015.001").Close()
                   End Sub)
        ' A second search must update the existing paper, authors and maps rather than add
        ' duplicates.
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblPapers"))
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tblAuthors"))
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tblAuthorsMaps"))
        ' Both searches are counted, although only one paper row exists.
        Assert.Equal(2L, Scalar("SELECT NumOfSearches FROM tblStatistics"))
        ' The month is stored as the text "9", not as a number or a month name.
        Assert.Equal("9", Scalar("SELECT DateMonth FROM tblPapers"))
    End Sub
End Class
