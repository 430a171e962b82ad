Imports Xunit

Public Class CategoryTests
    <Fact>
    Public Sub EditsAreKeptBySaveAndDroppedByClose()
        FreshDatabase()
        ' Each row holds Id, quoted title, quoted path, order and IsDefault, split on commas, so
        ' no field may contain a comma. Title and path go into both their live and Temp columns,
        ' with IsActive and IsActiveTemp at 1 and IsTemp at 0.
        For Each row As String In {"1, 'Unreads', '/tmp/unreads', 1, 1", "2, 'Reads', '/tmp/reads', 2, 0"}
            Dim f As String() = row.Split(","c)
            Scalar("INSERT INTO tblCategories (Id, Title, TitleTemp, Path, PathTemp, OrderInList, OrderInListTemp, IsDefault, IsActive, IsActiveTemp, IsTemp) VALUES (" & f(0) & "," & f(1) & "," & f(1) & "," & f(2) & "," & f(2) & "," & f(3) & "," & f(3) & "," & f(4) & ", 1, 1, 0);")
        Next
        OnUiThread(Sub()
                       Dim saving As New EditCategories()
                       saving.Show()
                       saving.Activate()
                       ' The list is not read at once; PumpUntil keeps the UI thread running until
                       ' both seeded rows appear.
                       Assert.True(PumpUntil(Function() saving.lsbCategories.Items.Count = 2))
                       saving.txtTitle.Text = "Read later"
                       ' Switching to another window and back keeps the edit that is not yet staged.
                       Dim other As New Form()
                       other.Show()
                       Assert.True(PumpUntil(Function() Form.ActiveForm Is other))
                       saving.Activate()
                       Assert.True(PumpUntil(Function() Form.ActiveForm Is saving))
                       other.Close()
                       ' The closing query expects Title 'Read later' for Id 1. That shows the
                       ' typed title was kept through the activation round trip and written by
                       ' Save, and the next assertion shows Save also disposes the dialog.
                       saving.btnSaveChanges.PerformClick()
                       Assert.True(saving.IsDisposed)

                       Dim closing As New EditCategories()
                       closing.Show()
                       closing.Activate()
                       Assert.True(PumpUntil(Function() closing.lsbCategories.Items.Count = 2))
                       Dim adding As New NewCategory()
                       adding.Show()
                       ' OK with an empty title and path must produce a Warning message before the
                       ' fields are filled in.
                       Assert.Equal("Warning", MessageShownBy(adding.btnOk))
                       adding.txtTitle.Text = "Theses"
                       adding.txtPath.Text = "/tmp/theses"
                       adding.btnOk.PerformClick()
                       ' The added category only shows after the list is rebuilt by hand: the
                       ' count goes from 2 to 3, then deleting the selected entry brings it back
                       ' to 2.
                       closing.subInitCategoriesListBox()
                       Assert.Equal(3, closing.lsbCategories.Items.Count)
                       closing.btnDeleteCategory.PerformClick()
                       Assert.Equal(2, closing.lsbCategories.Items.Count)
                       ' Close drops both the addition and the deletion. The reopened dialog lists
                       ' 2 categories, and the table ends with 2 rows, both active.
                       closing.btnClose.PerformClick()

                       Dim reopened As New EditCategories()
                       reopened.Show()
                       reopened.Activate()
                       Assert.True(PumpUntil(Function() reopened.lsbCategories.Items.Count = 2))
                       reopened.Close()
                   End Sub)
        Assert.Equal("Read later", Scalar("SELECT Title FROM tblCategories WHERE Id = 1"))
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tblCategories"))
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tblCategories WHERE IsActive = 1"))
    End Sub
End Class
