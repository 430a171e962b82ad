''' <summary>
''' A button click calls subUpdateTables on a new MainClass instance.
''' </summary>
Public Class InitDatabase

    Private Sub btnInitDatabase_Click(sender As Object, e As EventArgs) Handles btnInitDatabase.Click
        Dim clsMain1 = New MainClass
        clsMain1.subUpdateTables()
    End Sub
End Class
