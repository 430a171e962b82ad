' Edits a list of categories kept in a local SQLite table, staging every change in shadow columns
' (TitleTemp, PathTemp, OrderInListTemp, IsActiveTemp) until the user saves. Loading the form
' drops rows flagged IsTemp=1 and copies each row's live values into its shadow columns. Edits,
' deletions and the list shown all work on the shadow columns, and Save copies them back to the
' live columns for every row. prtCurrentCategoryIndex names the row whose values the text boxes
' hold, and bitIsSelectingByCode keeps the selection handler from staging when the code itself
' moves the selection.
Imports System.Data.SQLite
Imports System.Runtime.InteropServices

Public Class EditCategories
    ''' <summary>
    ''' Index into lsbCategories of the row shown in the text boxes; staged edits are written to
    ''' this row before the index moves to another one.
    ''' </summary>
    Private intCurrentCategoryIndex As Integer
    Private bitIsSelectingByCode As Boolean

    ''' <summary>
    ''' Holds the embedded font loaded by InitMoshYekanFont; its first family supplies the button
    ''' and label fonts set on load.
    ''' </summary>
    Dim pfc As New System.Drawing.Text.PrivateFontCollection
    Dim memPointer As IntPtr

    Public Sub InitMoshYekanFont()
        Dim fontLength As Integer = My.Resources.MoshYekan.Length
        Dim data As Byte() = My.Resources.MoshYekan
        ' AddMemoryFont takes a pointer, so the resource bytes are copied to unmanaged memory
        ' first. pfc reads that memory as long as it lives, so both are released on close.
        memPointer = Marshal.AllocCoTaskMem(fontLength)
        Marshal.Copy(data, 0, memPointer, fontLength)
        pfc.AddMemoryFont(memPointer, fontLength)
        RefreshFontMap(pfc)
    End Sub

    ''' <summary>
    ''' The collection is disposed before the unmanaged memory it reads from is freed.
    ''' </summary>
    Private Sub EditCategories_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        pfc.Dispose()
        Marshal.FreeCoTaskMem(memPointer)
    End Sub

    Private Sub EditCategories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitMoshYekanFont()

        ' VB converts the size string to Single, so "14" gives a 14-point font.
        btnSaveChanges.Font = New System.Drawing.Font(pfc.Families(0), "14")
        btnClose.Font = New System.Drawing.Font(pfc.Families(0), "14")
        lblTitle.Font = New System.Drawing.Font(pfc.Families(0), "11")
        lblPath.Font = New System.Drawing.Font(pfc.Families(0), "11")

        Dim objConnectionOffline As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
        objConnectionOffline.Open()
        Dim objCommandOffline As New SQLiteCommand(objConnectionOffline)

        ' Save clears IsTemp on every row, so a row still flagged here was never committed by a
        ' Save and is dropped.
        objCommandOffline.CommandText = "DELETE FROM tblCategories WHERE IsTemp=1;"
        objCommandOffline.ExecuteNonQuery()

        ' Resets the shadow columns from the live ones, discarding any edits left by a session
        ' closed without saving.
        objCommandOffline.CommandText = "Update tblCategories SET TitleTemp=Title,PathTemp=Path,OrderInListTemp=OrderInList,IsActiveTemp=IsActive;"
        objCommandOffline.ExecuteNonQuery()

        objConnectionOffline.Close()
    End Sub

    ''' <summary>
    ''' Runs once when the form is first shown, not on each activation, so unsaved edits in the
    ''' text boxes survive a switch to another window. The NewCategory button rebuilds the list
    ''' itself.
    ''' </summary>
    Private Sub EditCategories_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        subInitCategoriesListBox()
    End Sub

    Private Sub btnNewCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCategory.Click
        Dim objNewCategory As New NewCategory
        objNewCategory.ShowDialog()
        ' Rebuilt after the dialog closes so the list matches the table; the current index is kept
        ' if it is still in range.
        subInitCategoriesListBox()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub lsbCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsbCategories.SelectedIndexChanged
        ' bitIsSelectingByCode is True only when subInitCategoriesListBox selects a row itself. That
        ' skips staging here, because the text boxes already show that row and
        ' prtCurrentCategoryIndex already points at it.
        If bitIsSelectingByCode = False Then
            ' Id of the row being left, read through the old index before that index is updated.
            Dim intCurrentCategoryId As Integer = CInt(CType(lsbCategories.Items(prtCurrentCategoryIndex), Web.UI.WebControls.ListItem).Value)

            ' With either field empty nothing is staged and the index does not advance, so the
            ' text boxes keep the old row's values while the list shows the new selection.
            If (txtTitle.Text.Trim <> "" And txtPath.Text <> "") Then
                Dim objConnectionOffline As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                objConnectionOffline.Open()
                Dim objCommandOffline As New SQLiteCommand(objConnectionOffline)

                objCommandOffline.CommandText = "Update tblCategories SET TitleTemp=@TitleTemp,PathTemp=@PathTemp WHERE Id=" & intCurrentCategoryId & ";"
                objCommandOffline.Parameters.AddWithValue("@TitleTemp", txtTitle.Text)
                objCommandOffline.Parameters.AddWithValue("@PathTemp", txtPath.Text)
                objCommandOffline.ExecuteNonQuery()
                objCommandOffline.Parameters.Clear()

                ' The index moves to the new selection only after the old row's text has been
                ' staged.
                prtCurrentCategoryIndex = lsbCategories.SelectedIndex
                intCurrentCategoryId = CInt(CType(lsbCategories.Items(prtCurrentCategoryIndex), Web.UI.WebControls.ListItem).Value)

                objCommandOffline.CommandText = "SELECT * FROM tblCategories WHERE Id = " & intCurrentCategoryId & ";"
                Dim objDataReader As SQLiteDataReader = objCommandOffline.ExecuteReader()

                While objDataReader.Read
                    txtTitle.Text = objDataReader("TitleTemp")
                    txtPath.Text = objDataReader("PathTemp")
                End While

                objDataReader.Close()
                objConnectionOffline.Close()

                btnDeleteCategory.Text = " حذف دسته‌ی " & CType(lsbCategories.SelectedItem, Web.UI.WebControls.ListItem).Text

                ' The rebuild re-reads TitleTemp so a renamed row shows its new title; it
                ' reselects the row with the flag set, so the nested call of this handler skips
                ' staging.
                subInitCategoriesListBox()
            Else
                MessageBox.Show("عنوان دسته و محل ذخیره‌سازی نمی‌توانند خالی باشند", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
        ' Cleared on every exit, so the flag covers only the one selection change made by
        ' subInitCategoriesListBox.
        bitIsSelectingByCode = False
    End Sub

    Private Sub btnDeleteCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCategory.Click
        Dim objConnectionOffline As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
        objConnectionOffline.Open()
        Dim objCommandOffline As New SQLiteCommand(objConnectionOffline)

        ' Deletion only clears IsActiveTemp; the row leaves the list at once, but IsActive changes
        ' only when Save runs, and the next load without a Save restores it.
        objCommandOffline.CommandText = "Update tblCategories SET IsActiveTemp=0 WHERE Id=" & CType(lsbCategories.Items(prtCurrentCategoryIndex), Web.UI.WebControls.ListItem).Value & ";"
        objCommandOffline.ExecuteNonQuery()

        objConnectionOffline.Close()

        subInitCategoriesListBox()
        ' The rebuild resets the index to 0 if it fell past the end: deleting the last of three
        ' rows (index 2) leaves two items, and 2 < 3, so index 0 is selected.
        If (lsbCategories.Items.Count > 0) Then
            lsbCategories.SetSelected(prtCurrentCategoryIndex, True)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the list from the shadow columns, fills the text boxes from the row at
    ''' prtCurrentCategoryIndex, selects that row and enables or disables the editing controls.
    ''' </summary>
    Public Sub subInitCategoriesListBox()
        Dim objConnectionOffline As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
        objConnectionOffline.Open()
        Dim objCommandOffline As New SQLiteCommand(objConnectionOffline)

        lsbCategories.Items.Clear()

        ' A row is listed only if it is active both live and staged, so staged deletions vanish at
        ' once; order follows the committed OrderInList.
        objCommandOffline.CommandText = "SELECT * FROM tblCategories WHERE IsActive=1 AND IsActiveTemp=1 ORDER BY OrderInList;"
        Dim objDataReader As SQLiteDataReader = objCommandOffline.ExecuteReader()

        Dim i As Integer = 0

        While objDataReader.Read
            ' Each ListItem pairs the staged title with the row Id as its value; the list box
            ' shows the Text.
            lsbCategories.Items.Insert(i, New Web.UI.WebControls.ListItem(CType(objDataReader("TitleTemp"), String), CType(objDataReader("Id"), String)))
            i += 1
        End While

        objDataReader.Close()

        If lsbCategories.Items.Count > 0 Then
            btnSaveChanges.Enabled = True
            btnDeleteCategory.Visible = True

            txtTitle.Enabled = True
            txtPath.Enabled = True
            btnBrowse.Enabled = True

            ' Keeps the index in range: with 2 items an index of 2 fails 2 < 3 and becomes 0.
            If lsbCategories.Items.Count < prtCurrentCategoryIndex + 1 Then
                prtCurrentCategoryIndex = 0
            End If

            objCommandOffline.CommandText = "SELECT * FROM tblCategories WHERE Id = " & CType(lsbCategories.Items(prtCurrentCategoryIndex), Web.UI.WebControls.ListItem).Value & ";"
            objDataReader = objCommandOffline.ExecuteReader()

            While objDataReader.Read
                txtTitle.Text = objDataReader("TitleTemp")
                txtPath.Text = objDataReader("PathTemp")
            End While

            objDataReader.Close()
            objConnectionOffline.Close()

            ' Set just before SetSelected, which raises SelectedIndexChanged; that handler then
            ' skips staging and clears the flag.
            bitIsSelectingByCode = True
            lsbCategories.SetSelected(prtCurrentCategoryIndex, True)

            btnDeleteCategory.Text = " حذف دسته‌ی " & CType(lsbCategories.Items(prtCurrentCategoryIndex), Web.UI.WebControls.ListItem).Text
        Else
            ' With no rows the editing controls are disabled and emptied, so nothing can try to
            ' read an item at the index.
            btnSaveChanges.Enabled = False
            btnDeleteCategory.Visible = False

            txtTitle.Enabled = False
            txtPath.Enabled = False
            btnBrowse.Enabled = False

            txtTitle.Text = ""
            txtPath.Text = ""
            objConnectionOffline.Close()
        End If
    End Sub

    Private Sub btnSaveChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveChanges.Click
        ' An empty title or path is refused, as when leaving a row in the list.
        If lsbCategories.Items.Count > 0 And txtTitle.Text.Trim <> "" And txtPath.Text <> "" Then
            Dim intCurrentCategoryId As Integer = CInt(CType(lsbCategories.Items(prtCurrentCategoryIndex), Web.UI.WebControls.ListItem).Value)

            Dim objConnectionOffline As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            objConnectionOffline.Open()
            Dim objCommandOffline As New SQLiteCommand(objConnectionOffline)

            ' The text boxes are staged here because otherwise they are written only when another
            ' row is selected.
            objCommandOffline.CommandText = "Update tblCategories SET TitleTemp=@TitleTemp,PathTemp=@PathTemp WHERE Id=" & intCurrentCategoryId & ";"
            objCommandOffline.Parameters.AddWithValue("@TitleTemp", txtTitle.Text)
            objCommandOffline.Parameters.AddWithValue("@PathTemp", txtPath.Text)
            objCommandOffline.ExecuteNonQuery()
            objCommandOffline.Parameters.Clear()

            ' No WHERE clause: every row's shadow values, including deletions and edits staged
            ' from other selections, become live, and IsTemp is cleared everywhere.
            objCommandOffline.CommandText = "Update tblCategories SET Title=TitleTemp,Path=PathTemp,OrderInList=OrderInListTemp,IsActive=IsActiveTemp,IsTemp=0;"
            objCommandOffline.ExecuteNonQuery()

            objConnectionOffline.Close()

            Me.Close()
        Else
            MessageBox.Show("عنوان دسته و محل ذخیره‌سازی نمی‌توانند خالی باشند", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exposes the current row index to other code; values are not range-checked here, only in
    ''' subInitCategoriesListBox.
    ''' </summary>
    Public Property prtCurrentCategoryIndex() As Integer
        Get
            Return intCurrentCategoryIndex
        End Get
        Set(ByVal value As Integer)
            intCurrentCategoryIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Lets other code set the flag before it moves the selection, so that move is not staged as a
    ''' user change.
    ''' </summary>
    Public Property prtIsSelectingByCode() As Boolean
        Get
            Return bitIsSelectingByCode
        End Get
        Set(ByVal value As Boolean)
            bitIsSelectingByCode = value
        End Set
    End Property
End Class
