' Downloads a fixed remote PDF to a local file on a background worker and shows its progress in a
' progress bar. A button click starts the worker, which asks the server for the file size, then
' streams the body to disk and reports a percent after each chunk. A message box reports success
' or the error when the worker ends.
Imports System.IO
Imports System.Net
Public Class Form3

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The IsBusy check makes a second click during a download do nothing, instead of throwing
        ' on a worker that is already running.
        If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
        Console.WriteLine("Button Clicked")
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim FileSize As Long
        Dim BytesRead As Long = 0
        Console.WriteLine("Starting Word ...")


            'First build full URL:
            Dim fileURL As String = "http://moscow.sci-hub.bz/c4f869c268100645c179acc4dfce22dd/sotiras2013.pdf"


            Dim strFilename As String = "20155129155570.pdf"

            ''First we want to get the size of the target file
            Dim uriSite As Uri = New Uri(fileURL)
            ' This first request only learns the size; the download below opens its own second
            ' request to the same URL.
            Dim Request As HttpWebRequest = HttpWebRequest.Create(uriSite)
            Dim Response As HttpWebResponse = Request.GetResponse()
            ' ContentLength is the size the server reports, -1 when it sends none. It scales the
            ' progress, and is read before the response is closed.
            FileSize = Response.ContentLength
            Response.Close()

            Using client = New WebClient()
                Using stream = client.OpenRead(New Uri(fileURL))
                    ' The relative name puts the file in the current working directory, and
                    ' FileMode.Create overwrites any earlier copy.
                    Using output = New FileStream(strFilename, FileMode.Create, FileAccess.Write, FileShare.None)
                        Dim read As Integer = 0
                        Dim stuff As Byte() = New Byte(4095) {}
                        ' InlineAssignHelper stores the byte count in read and returns it, so the
                        ' loop ends when Read returns 0 at the end of the stream.
                        While (InlineAssignHelper(read, stream.Read(stuff, 0, stuff.Length))) > 0
                            output.Write(stuff, 0, read)
                            BytesRead += read
                            ' Percent is bytes read over FileSize. For example, 250000 of 1000000
                            ' bytes gives 25. With no size known no progress is reported.
                            Dim intPctComplete As Integer = Math.Truncate((CType(BytesRead, Double) / CType(FileSize, Double)) * 100)
                            If FileSize > 0 Then BackgroundWorker1.ReportProgress(intPctComplete)
                        End While
                        output.Close()

                    End Using
                    stream.Close()

                End Using
            End Using



    End Sub
    ''' <summary>
    ''' Sets target through ByRef and returns the same value, so an assignment can be used inside an
    ''' expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' The worker raises this handler on the UI thread, so the bar can be set here directly.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' An exception thrown in DoWork arrives here as e.Error and is not rethrown.
        If e.Error Is Nothing Then
            MessageBox.Show("File download complete")
        Else
            MessageBox.Show(e.Error.Message)
        End If
    End Sub
End Class
