Imports Xunit

''' <summary>
''' Calls subUpdateTables against the local server and checks the row counts it writes into the four
''' lookup tables. It also checks that a failed fetch returns False and leaves the earlier tables in
''' place.
''' </summary>
Public Class WebsiteTests
    <Fact>
    Public Sub UpdateTablesFillsTheFourTablesFromTheWebsite()
        FreshTables()
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblSupportedSites WHERE CodeName = 'journals-publisher'"))
        Assert.Equal(27L, Scalar("SELECT COUNT(*) FROM tblMatchStrings"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblServers WHERE IsActive = 1"))
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tblMirrors"))
    End Sub

    <Fact>
    Public Sub UpdateTablesFailsWhenATableCannotBeFetchedAndKeepsTheOldTables()
        FreshTables()
        Dim website As String = Global.Cytatro.My.MySettings.Default.WebsiteURL
        ' The URL setting is shared by later tests, so Finally restores it even when the assertion
        ' fails.
        Global.Cytatro.My.MySettings.Default.WebsiteURL = "http://www.gone.example"
        Try
            Assert.False(New MainClass().subUpdateTables())
        Finally
            Global.Cytatro.My.MySettings.Default.WebsiteURL = website
        End Try
        ' These counts match the ones FreshTables produced, so the failed update left the old rows
        ' untouched.
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblSupportedSites"))
        Assert.Equal(27L, Scalar("SELECT COUNT(*) FROM tblMatchStrings"))
    End Sub
End Class
