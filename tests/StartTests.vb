Imports Xunit

''' <summary>
''' Opens the main form twice on a fresh database, then paints the search window and both category
''' dialogs. These checks cover only that startup seeds the category table once and that nothing
''' throws on the UI thread.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainFormSeedsTheDefaultCategoriesOnceAndShowsHome()
        FreshDatabase()
        OnUiThread(Sub()
                       ' The second run must find the categories already present and add none.
                       For run As Integer = 1 To 2
                           Dim form As New Global.Cytatro.Cytatro
                           form.Show()
                           form.Refresh()
                           Assert.True(form.pnlHome.Visible)
                           Assert.False(form.pnlAbout.Visible)
                           ' The window is closed only after the server-synchronization worker has
                           ' finished.
                           Assert.True(PumpUntil(Function() Not form.bgwServerOpenSynchronization.IsBusy))
                           form.prtIsServerSynched = True
                           form.Close()
                       Next
                   End Sub)
        ' Four categories after two runs shows seeding happened once, with "Unreads" the single
        ' default.
        Assert.Equal(4L, Scalar("SELECT COUNT(*) FROM tblCategories"))
        Assert.Equal("Unreads", Scalar("SELECT Title FROM tblCategories WHERE IsDefault = 1"))
    End Sub

    <Fact>
    Public Sub SearchWindowAndCategoryDialogsOpenAndPaint()
        FreshDatabase()
        OnUiThread(Sub()
                       ' An input with no dot fails without the local server, so FreshDatabase
                       ' alone is enough to reach the error panel.
                       Dim search As New PaperSearch("no dot here")
                       search.Show()
                       search.Refresh()
                       Assert.True(PumpUntil(Function() search.pnlSearchError.Visible))
                       search.Close()
                       For Each dialog As Form In {New EditCategories(), New NewCategory()}
                           dialog.Show()
                           dialog.Refresh()
                           ' DoEvents runs the queued paint messages, so a paint exception
                           ' surfaces through OnUiThread.
                           Application.DoEvents()
                           dialog.Close()
                       Next
                   End Sub)
    End Sub
End Class
