' A test form that runs the pattern typed in one box against the text in another on every edit. It
' shows the first capture group, or the exception message if the pattern does not parse. StripHTML
' removes each [start]…[end] span, matching lazily.
Imports System.Text.RegularExpressions

Public Class TestRegEx

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function StripHTML(ByVal input As String) As String
        Return Regex.Replace(input, "\[start\](.*?)\[end\]", String.Empty)
    End Function

    Private Sub txtRegEx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegEx.TextChanged
        Try
            txtResult.Text = ""
            Dim str2Find As String = txtOriginalString.Text

            Dim rgx As New Regex(txtRegEx.Text)
            Dim matchResult As Match = rgx.Match(str2Find)

            txtResult.Text &= matchResult.Groups(1).Value & Chr(13) & Chr(10)

        Catch ex As Exception
            txtResult.Text = ex.Message
        End Try

    End Sub
End Class
