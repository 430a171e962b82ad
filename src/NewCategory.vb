' Collects a category title and a folder path, then inserts a new row into the SQLite
' tblCategories table. On load, a font is read from the embedded resources into unmanaged memory
' and applied to the controls, and both are released when the form closes. The OK handler finds
' the current highest Id and OrderInList, then inserts with each value raised by one.
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Data.SQLite

Public Class NewCategory
    Dim pfc As New PrivateFontCollection
    ''' <summary>
    ''' Unmanaged buffer holding the font bytes, freed in FormClosed after pfc is disposed.
    ''' </summary>
    Dim fontPtr As IntPtr


    Private Sub NewCategory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitMoshYekanFont()

        ' Families(0) is the single family added by InitMoshYekanFont, so loading must happen
        ' first.
        btnOk.Font = New Font(pfc.Families(0), "14")

        lblTitle.Font = New Font(pfc.Families(0), "11")
        lblPath.Font = New Font(pfc.Families(0), "11")
    End Sub

    ''' <summary>
    ''' pfc reads the font memory as long as it lives, so both are released when the form closes.
    ''' </summary>
    Public Sub InitMoshYekanFont()
        Dim fontLength As Int32 = My.Resources.MoshYekan.Length
        Dim fontData() As Byte = My.Resources.MoshYekan
        ' AddMemoryFont takes a pointer, so the resource bytes are copied into a CoTaskMem buffer.
        fontPtr = Marshal.AllocCoTaskMem(fontLength)
        Marshal.Copy(fontData, 0, fontPtr, fontLength)
        pfc.AddMemoryFont(fontPtr, fontLength)
        RefreshFontMap(pfc)
    End Sub

    Private Sub NewCategory_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        pfc.Dispose()
        Marshal.FreeCoTaskMem(fontPtr)
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' Starts the dialog at the folder chosen last time, which is kept in settings.
        FolderBrowserDialog1.SelectedPath = My.Settings.LastSelectedPath

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtPath.Text = FolderBrowserDialog1.SelectedPath
            My.Settings.LastSelectedPath = txtPath.Text
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Only the title is trimmed, so a path made of spaces passes this check.
        If txtTitle.Text.Trim <> "" And txtPath.Text <> "" Then
            Dim idOfLastCategory As Integer
            Dim orderOfLastCategory As Integer

            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()

                Dim cm As New SQLiteCommand(cn)
                cm.CommandText = "SELECT * FROM tblCategories ORDER BY Id DESC LIMIT 1;"
                Dim rd As SQLiteDataReader = cm.ExecuteReader()
                ' On an empty table the loop never runs and the value stays 0, so the first
                ' category gets Id 1.
                While rd.Read()
                    idOfLastCategory = rd("id")
                End While
                rd.Close()

                cm.CommandText = "SELECT * FROM tblCategories ORDER BY OrderInList DESC LIMIT 1;"
                rd = cm.ExecuteReader()
                While rd.Read()
                    orderOfLastCategory = rd("OrderInList")
                End While
                rd.Close()

                ' With highest Id 7 and highest OrderInList 3, the row gets Id 8 and order 4 in
                ' both order columns.
                cm.CommandText = "INSERT INTO tblCategories (Id, Title, TitleTemp, Path, PathTemp, OrderInList, OrderInListTemp, IsDefault, IsActive, IsActiveTemp, IsTemp) VALUES (" & (idOfLastCategory + 1) & ",@Title,@Title,@Path,@Path," & (orderOfLastCategory + 1) & "," & (orderOfLastCategory + 1) & ",0,1,1,1);"
                cm.Parameters.AddWithValue("@Title", txtTitle.Text)
                cm.Parameters.AddWithValue("@Path", txtPath.Text)
                cm.ExecuteNonQuery()

            End Using

            Me.Close()
        Else
            ' ChrW(8204) is a zero-width non-joiner placed inside the Persian word.
            MessageBox.Show("لطفاً عنوان دسته و محل ذخیره" & ChrW(8204) & "سازی را مشخص نمایید", "Warning",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub txtPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged

    End Sub
End Class
