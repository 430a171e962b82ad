' Fetches the address typed in txtURL on a background thread and shows the response body, or a
' timeout, cancel or error message, in txtResult. btnRun starts a new thread running
' subFetchServer, and btnCancel aborts that thread if it is still running. The worker never
' touches a control directly: it reads the URL and writes every result through Invoke, which runs
' the lambda on the UI thread and waits for it.
Imports System.Threading
Imports System.Net
Imports System.IO

Public Class WebRequestTest

    ''' <summary>
    ''' Holds only the most recently started fetch thread, so each Run click replaces it and Cancel
    ''' can abort only that one.
    ''' </summary>
    Dim tInternet As Thread = Nothing

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        tInternet = New Thread(AddressOf subFetchServer)
        ' A background thread does not keep the process alive once the form and the main thread
        ' end.
        tInternet.IsBackground = True
        tInternet.Start()
    End Sub

    Private Sub subFetchServer()
        Dim sr As StreamReader
        Try
            ' The text box is read on the UI thread, which owns it.
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(CStr(Me.Invoke(New Func(Of String)(Function() Me.txtURL.Text)))), HttpWebRequest)
            request.KeepAlive = False
            ' 30000 milliseconds, so GetResponse gives up after 30 seconds.
            request.Timeout = 30000
            Dim strResponse As String
            ' Closing the response closes its stream and frees the connection, also after a
            ' failed read.
            Using response As WebResponse = request.GetResponse()
                Dim responseStream As Stream = response.GetResponseStream()
                sr = New StreamReader(responseStream)
                strResponse = sr.ReadToEnd()
            End Using

            Me.Invoke(New Action(Sub()
                                     Me.txtResult.Text = strResponse
                                 End Sub))

            Console.WriteLine("1")

        Catch ex As Exception
            ' The timeout and cancel cases are told apart only by exact message text, and any
            ' other failure shows its own message.
            If ex.Message = "The operation has timed out" Then
                Me.Invoke(New Action(Sub()
                                         Me.txtResult.Text = "Time Out !!"
                                     End Sub))
            ElseIf ex.Message = "Thread was being aborted." Then
                Me.Invoke(New Action(Sub()
                                         Me.txtResult.Text = "Canceled !!"
                                     End Sub))
            Else
                Me.Invoke(New Action(Sub()
                                         Me.txtResult.Text = ex.Message.ToString
                                     End Sub))
            End If

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Abort raises ThreadAbortException inside subFetchServer, whose message the Catch there
        ' matches to show the cancel text.
        If (tInternet IsNot Nothing) AndAlso tInternet.IsAlive Then tInternet.Abort()
    End Sub
End Class
