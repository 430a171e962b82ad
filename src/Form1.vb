Imports System.Data.SQLite
Imports System.Net

''' <summary>
''' Main window: downloads the HTML at a user-given URL on a background worker and opens the helper
''' windows.
''' </summary>
Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Cleared first so an old page or error message is not read as the new result. A click
        ' while a download is still running starts none, and the URL goes to the worker as its
        ' argument, so the worker never reads the text box.
        TextBox2.Text = ""
        If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync(TextBox1.Text.Trim)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim frm As New Form2()
        frm.ShowDialog()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As New Form3()
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs every time the window gains focus, including each time a helper dialog closes, and
    ''' opens a new connection each time.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Using CytatroConnection As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            CytatroConnection.Open()
            Dim sCommand As New SQLiteCommand(CytatroConnection)
            sCommand.CommandText = "SELECT * FROM tblSupportedSites;"
            Dim sReader As SQLiteDataReader
            sReader = sCommand.ExecuteReader()

            While (sReader.Read) = True
            End While

            sReader.Close()
        End Using

    End Sub

    Private Sub btnInitDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInitDatabase.Click
        Dim frm As New InitDatabase()
        frm.ShowDialog()

    End Sub

    Private Sub btnTestRegEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestRegEx.Click
        Dim frm As New TestRegEx()
        frm.ShowDialog()

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim strBaseUrl = ""
        strBaseUrl = e.Argument

        '  Get the URL from user as user input
        '  Read the entire webpage (URL) as HTML code 

        Try
            Dim strFetchedHTML As String
            Dim myHttpWebRequest As HttpWebRequest = CType(WebRequest.Create(strBaseUrl), HttpWebRequest)
            '' Sends the HttpWebRequest -and waits for a response. 
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            '' Get stream by reading the HTML code of the web page (i.e. the content of the webpage at the specified url)
            Using htmlStream As System.IO.Stream = myHttpWebResponse.GetResponseStream
                Dim htmlReader As New System.IO.StreamReader(htmlStream)
                ' With no encoding given, StreamReader reads UTF-8 unless a byte order mark says
                ' otherwise, whatever charset the server declares.
                strFetchedHTML = htmlReader.ReadToEnd
            End Using

            ' The result is the full HTML on success and "Error" on any failure.
            e.Result = strFetchedHTML
            ' DoWork runs on a worker thread, so the text box is set through Invoke on the UI
            ' thread.
            Me.Invoke(New Action(Sub() TextBox2.Text = strFetchedHTML))

        Catch ex As Exception
            ' Known failures are told apart by exact English message text; any other message,
            ' including a translated one, is shown as is.
            If ex.Message = "Invalid URI: The hostname could not be parsed." Then
                Me.Invoke(New Action(Sub() TextBox2.Text = "<center>لینک سایت یا وبلاگتان را اشتباه وارد کرده اید !!</center>"))
            ElseIf ex.Message.IndexOf("The remote name could not be resolved:") > -1 Then
                Me.Invoke(New Action(Sub() TextBox2.Text = "<center>چنین آدرسی پیدا نشد !!</center>"))
            ElseIf ex.Message = "The remote server returned an error: (404) Not Found." Then
                Me.Invoke(New Action(Sub() TextBox2.Text = "<center>چنین آدرسی پیدا نشد !!</center>"))
            ElseIf ex.Message = "The URI prefix is not recognized." Then
                Me.Invoke(New Action(Sub() TextBox2.Text = "<center>لطفاً آدرس سایت را به طور کامل وارد نمایید !!</center>"))
            ElseIf ex.Message = "The underlying connection was closed: An unexpected error occurred on a receive." Then
                Me.Invoke(New Action(Sub() TextBox2.Text = "<center>متاسفانه سرور در حال حاضر از دسترس خارج شده است، لطفاً بعداً امتحان کنید.</center>"))
            Else
                Me.Invoke(New Action(Sub() TextBox2.Text = ex.Message))
            End If
            e.Result = "Error"
        End Try

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

    End Sub

    Public Property prtFetchedHTML As String
        Get
            Return FetchedHTML
        End Get
        Set(ByVal value As String)
            FetchedHTML = value
        End Set
    End Property
    Private FetchedHTML As String

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            ' The updater lies beside the program folder, whatever the working directory; the app
            ' exits only if the updater starts.
            Process.Start(System.IO.Path.GetFullPath(System.IO.Path.Combine(Application.StartupPath, "..", "Updater", "CytatroUpdater.exe")))
            Application.Exit()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
End Class
