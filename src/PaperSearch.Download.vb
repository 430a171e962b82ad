' Runs the download side of the paper window: choosing a category folder, checking a typed
' captcha, downloading with pause and resume, and recording the result. A download click either
' posts the captcha code through bgwCheckFileSize or calls subStartDownload directly. The captcha
' result then decides between reloading the image with bgwLoadCaptcha and calling
' subStartDownload. subStartDownload marks the chosen category as default and starts
' bgwDownloadFile. That worker streams the file into a temp file, moves it into the category
' folder and stores the name on the current paper; its completion handler updates counters and
' panels or restarts after a timeout from prtResumeDownloadPointer. Database writes wait on the
' shared GlobalVars.isDatabaseLocked flag.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Data.sqlite
Imports System.Web.HttpUtility
Imports System.Net
Imports ListItem = System.Web.UI.WebControls.ListItem

Partial Public Class PaperSearch
    Inherits Form

    Dim pfc As New System.Drawing.Text.PrivateFontCollection
    Dim webClientDownloadPaper As New WebClient
    Dim strFilePathToWriteFileTo As String = String.Empty

    Public Sub New(ByVal strSearchInput As String)
        InitializeComponent()
        ' The search text is kept in prtSearchInput only after InitializeComponent has built the
        ' controls.
        prtSearchInput = strSearchInput
    End Sub

    ''' <summary>
    ''' A "Cancelled" result leaves the window untouched. Otherwise any title other than the "-1"
    ''' marker goes to both the label and the caption, and a "DetailsUpdated" result also refreshes
    ''' the details through subShowPaperDetails.
    ''' </summary>
    Private Sub bgwFetchAbstract_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFetchAbstract.RunWorkerCompleted
        If e.Result = "Cancelled" Then
            Exit Sub
        End If

        If prtTitle <> "-1" Then
            lblTitle.Text = prtTitle
            Me.Text = prtTitle
        End If

        If e.Result = "DetailsUpdated" Then
            subShowPaperDetails()
            Exit Sub
        End If
    End Sub

    Private Sub ckbOpenPaperFile_CheckedChanged(sender As Object, e As EventArgs) Handles ckbOpenPaperFile.CheckedChanged
        ' Writing the check state into user settings makes the choice carry over to later
        ' downloads.
        My.Settings.AutoOpenDownloadedFile = ckbOpenPaperFile.Checked
    End Sub

    Private Sub ckbCloseDownloadWindow_CheckedChanged(sender As Object, e As EventArgs) Handles ckbCloseDownloadWindow.CheckedChanged
        My.Settings.AutoCloseDownloadWindow = ckbCloseDownloadWindow.Checked
    End Sub

    Private Sub cmbCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCategories.SelectedIndexChanged
        ' The selected ListItem's Value is the category row Id. If several rows came back, the
        ' last Path read would be shown. If none came back, the text box keeps its old folder.
        Using SavePathConnection As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            SavePathConnection.Open()
            Dim SavePathCmd As New SQLiteCommand(SavePathConnection)
            SavePathCmd.CommandText = "SELECT * FROM tblCategories WHERE Id = @Id ORDER BY OrderInList;"
            SavePathCmd.Parameters.AddWithValue("@Id", TryCast(cmbCategories.SelectedItem, ListItem).Value)
            Dim drSearchPath As SQLiteDataReader
            drSearchPath = SavePathCmd.ExecuteReader()
            While drSearchPath.Read
                txtShowSaveToPath.Text = drSearchPath("Path")
            End While
            drSearchPath.Close()
        End Using
    End Sub

    Private Sub btnRetry2_Click(sender As Object, e As EventArgs) Handles btnRetry2.Click
        ' Retry simply reruns the input search check from the start.
        subCheckInputSearch()
    End Sub

    Private Sub btnDownloadFile_Click(sender As Object, e As EventArgs) Handles btnDownloadFile.Click
        ' The check only runs when a captcha is both required and on screen. The button stays
        ' disabled until bgwCheckFileSize_RunWorkerCompleted either re-enables it or starts the
        ' download.
        If prtIsCaptchaNeeded = True And txtCaptchaCode.Visible = True Then
            btnDownloadFile.Enabled = False
            imgLoadingDownload.Visible = True
            lblCaptchaMsg.Text = ""
            ' The code goes to the worker as its argument, since the worker must not read the text
            ' box from its own thread.
            bgwCheckFileSize.RunWorkerAsync(txtCaptchaCode.Text)
        Else
            subStartDownload()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, from a click or from the captcha check's completion. It saves the
    ''' chosen category as default, resets the progress panel and resume pointer, and starts
    ''' bgwDownloadFile with the category Id as its argument.
    ''' </summary>
    Private Sub subStartDownload()

        'First change default category in database
        Do
            Try
                ' GlobalVars.isDatabaseLocked is a shared busy flag, not a real lock. Each writer
                ' polls it with a random sleep of 10 to 299 ms (the upper bound of Next is
                ' exclusive) so waiters don't all wake together, then sets the flag itself.
                While GlobalVars.isDatabaseLocked = True
                    Dim rndNumber As New Random
                    System.Threading.Thread.Sleep(rndNumber.Next(10, 300))
                End While
                GlobalVars.isDatabaseLocked = True

                Using ChangeDefaultPathConnection As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    ChangeDefaultPathConnection.Open()
                    Dim ChangeDefaultPathCmd As New SQLiteCommand(ChangeDefaultPathConnection)

                    ' Clearing every row before setting one leaves at most one default category,
                    ' the one selected now.
                    ChangeDefaultPathCmd.CommandText = "Update tblCategories SET IsDefault=0;"
                    ChangeDefaultPathCmd.ExecuteNonQuery()
                    ChangeDefaultPathCmd.CommandText = "Update tblCategories SET IsDefault=1 WHERE Id=@Id;"
                    ChangeDefaultPathCmd.Parameters.AddWithValue("@Id", TryCast(cmbCategories.SelectedItem, ListItem).Value)
                    ChangeDefaultPathCmd.ExecuteNonQuery()
                End Using
                GlobalVars.isDatabaseLocked = False
                ' An exception releases the flag and leaves the default as it was.
                Exit Do
            Catch ex As Exception
                GlobalVars.isDatabaseLocked = False
                Exit Do
            End Try
        Loop

        ' The downloading panel copies the category folder here; the completion handler later
        ' joins this text with prtFileName to build the path of the saved file.
        txtShowSaveToPath2.Text = txtShowSaveToPath.Text
        pnlShowDownloadButton.Visible = False
        pnlDownloadingFile.Visible = True
        pnlDownloadFileCompleted.Visible = False
        ' A fresh start always begins at byte 0, which makes the worker delete any old temp file
        ' instead of appending to it.
        prtResumeDownloadPointer = 0
        btnPauseDownload.Text = "Pause Download"

        prbDownloadFile.Value = 0
        lblDownloadingPercent.Text = "Downloaded 0 KB of Unknown KB ( 0% )"
        ' Only one download run may be active, so a busy worker is asked to cancel and the user
        ' gets a warning instead of a second run.
        If bgwDownloadFile.IsBusy Then
            bgwDownloadFile.Dispose()
            bgwDownloadFile.CancelAsync()
            MessageBox.Show("هنوز درخواست دانلود قبلی در حال اجراست" & vbCrLf & "لطفاً کمی منتظر بمانید و یا برنامه را بسته و مجدداً باز نمایید", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf bgwDownloadFile.IsBusy = False Then
            bgwDownloadFile.RunWorkerAsync(TryCast(cmbCategories.SelectedItem, ListItem).Value)
        End If
    End Sub

    ''' <summary>
    ''' Posts the captcha code to the file URL with the stored session cookies and peeks at the
    ''' reply. A body starting with "&lt;html" means a page came back instead of the file, reported
    ''' as "-2". Anything else is "Successful". Timeouts retry up to 5 times and any other exception
    ''' gives "Failed". After five timeouts the result stays empty, which the completion handler
    ''' treats like "Failed".
    ''' </summary>
    Private Sub bgwCheckFileSize_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwCheckFileSize.DoWork
        Dim repeatRequest As Boolean = True
        Dim timeoutCounter As Integer = 0

        While repeatRequest = True And timeoutCounter < 5
            Try
                Dim cookies = New CookieContainer
                If GlobalVars.SciHubCfduid <> "" Then
                    ' Both cookies come from bgwLoadCaptcha_DoWork, so the server can match this
                    ' post to the captcha image the user just read.
                    cookies.Add(New Uri(prtUrlToReadFileFrom), New Cookie("__cfduid", GlobalVars.SciHubCfduid))
                End If
                If prtSciHubPHPSESSID <> "" Then
                    cookies.Add(New Uri(prtUrlToReadFileFrom), New Cookie("PHPSESSID", prtSciHubPHPSESSID))
                End If

                Dim objHttpWebRequest As HttpWebRequest
                objHttpWebRequest = HttpWebRequest.Create(prtUrlToReadFileFrom)
                objHttpWebRequest.Timeout = 10000
                objHttpWebRequest.ContentType = "application/x-www-form-urlencoded"
                objHttpWebRequest.Method = "POST"
                objHttpWebRequest.CookieContainer = cookies

                ' An empty code sends the POST with no body at all.
                If e.Argument <> "" Then
                    repeatRequest = True
                    Using writeStream As New StreamWriter(objHttpWebRequest.GetRequestStream())
                        writeStream.Write("captcha_code=" & e.Argument)
                        writeStream.Flush()
                        writeStream.Close()
                    End Using
                End If

                Dim firstFiveChars As String
                Using objWebResponse As WebResponse = objHttpWebRequest.GetResponse()
                    ' Only the first five bytes are read and decoded, just enough to compare with
                    ' "<html" without case.
                    Dim bytes As Byte() = New Byte(5) {}
                    objWebResponse.GetResponseStream().Read(bytes, 0, 5)
                    firstFiveChars = System.Text.Encoding.UTF8.GetString(bytes, 0, 5)
                End Using

                If firstFiveChars.ToLower = "<html" Then
                    e.Result = "-2"
                Else
                    e.Result = "Successful"
                End If
                repeatRequest = False
            Catch ex As Exception
                ' Timeouts are recognised by the exact exception message text, so only that text
                ' counts toward the five retries.
                If ex.Message = "The operation has timed out." Then
                    timeoutCounter += 1
                Else
                    repeatRequest = False
                    e.Result = "Failed"
                End If
            End Try
        End While
    End Sub

    Private Sub bgwCheckFileSize_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCheckFileSize.RunWorkerCompleted
        ' Any result other than "Successful" loads a fresh captcha, clears and focuses the input,
        ' re-enables the button and shows a red message. That message is the wrong-code text for
        ' "-2" and the general unavailable text otherwise.
        If e.Result = "Successful" Then
            subStartDownload()
        Else
            imgCaptchaLoading.Visible = True
            imgCaptchaCode.Visible = False
            If bgwLoadCaptcha.IsBusy = False Then
                bgwLoadCaptcha.RunWorkerAsync()
            End If
            txtCaptchaCode.Text = ""
            txtCaptchaCode.Focus()
            btnDownloadFile.Enabled = True
            imgLoadingDownload.Visible = False
            lblCaptchaMsg.ForeColor = Color.Red
            If e.Result = "-2" Then
                lblCaptchaMsg.Text = "کد وارد شده اشتباه است، لطفاً دوباره تلاش کنید"
            Else
                lblCaptchaMsg.Text = "متاسفانه فایل در حال حاضر قابل دانلود نیست، لطفاً چند لحظه‌ی دیگر دوباره تلاش کنید"
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread with the category Id as its argument. It reads that category's
    ''' folder, builds a file name from prtTitle and makes it unique there. It then downloads into a
    ''' temp file from prtResumeDownloadPointer on, moves the file into place and writes its name to
    ''' tblPapers. Results are "Cancelled", "Success", "Error2" for a path too long, or "Exception
    ''' Error: " plus the message.
    ''' </summary>
    Private Sub bgwDownloadFile_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwDownloadFile.DoWork
        If bgwDownloadFile.CancellationPending = True Then
            e.Result = "Cancelled"
            Exit Sub
        End If
        ' Cleared so that a pause or stop from an earlier run does not stop the timeout restart in
        ' the completion handler.
        prtCancelDownloadFile = False
        Dim CheckCriticalErrorCounter As Byte = 0

        Dim numOfMaxFileNameCanBe As Integer = 150
        Dim numOfMaxFilePathCanBe As Integer = 255
        Dim numOfExtraChar As Integer
        Dim numOfCategory As Integer
        ' numOfCategory is both the folder looked up here and the category written to tblPapers at
        ' the end.
        numOfCategory = e.Argument

        Dim strFilePathExist As String = String.Empty
        Using CategoriesPathConnection As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            CategoriesPathConnection.Open()
            Dim CategoriesPathCmd As New SQLiteCommand(CategoriesPathConnection)
            ' Path gets a trailing separator so the file name can be appended directly. An unknown
            ' Id leaves the folder empty, which makes CreateDirectory throw and the outer Catch
            ' report it.
            CategoriesPathCmd.CommandText = "Select * From tblCategories WHERE Id=" & numOfCategory & ";"
            Using drCategoryPath As SQLiteDataReader = CategoriesPathCmd.ExecuteReader()
                While drCategoryPath.Read()
                    strFilePathExist = drCategoryPath("Path") & Path.DirectorySeparatorChar
                End While
            End Using
        End Using

        'Fix File
        Dim regexSearch As New Regex(String.Format("[{0}]", Regex.Escape(New String(Path.GetInvalidFileNameChars()))), RegexOptions.Compiled)
        ' Strips the platform's invalid file name characters, then HTML entities such as "&amp;"
        ' or "&#8211;" left in the title, and adds the .pdf extension.
        prtFileName = regexSearch.Replace(prtTitle, "")
        prtFileName = Regex.Replace(prtFileName, "&#?[a-z0-9]{2,8};", "", RegexOptions.IgnoreCase)
        prtFileName = prtFileName & ".pdf"

        'Fix filename to be under 150 characters
        If prtFileName.Length > numOfMaxFileNameCanBe Then
            ' A name over 150 characters keeps its first 150 and gets "---.pdf", so a
            ' 200-character name becomes 157 characters.
            prtFileName = prtFileName.Substring(0, numOfMaxFileNameCanBe) & "---.pdf"
        End If

        Try
            Directory.CreateDirectory(strFilePathExist)
            Dim strFolderPath As String = strFilePathExist
            strFilePathExist = strFilePathExist & prtFileName
            ' Each pass cuts 10 characters and adds "---.pdf" back, a net loss of 3. Example: a
            ' 230-character folder and a 40-character name total 270. The name then goes to 37,
            ' 34, 31, 28 and 25, stopping at 255. A name that can't keep more than 5 characters
            ' sets the error flag instead.
            While strFilePathExist.Length > numOfMaxFilePathCanBe
                numOfMaxFileNameCanBe = prtFileName.Length - 10
                If numOfMaxFileNameCanBe > 5 Then
                    prtFileName = prtFileName.Substring(0, numOfMaxFileNameCanBe) & "---.pdf"
                    strFilePathExist = strFolderPath & prtFileName
                Else
                    CheckCriticalErrorCounter = 1
                    Exit While
                End If
            End While
            If CheckCriticalErrorCounter = 0 Then

                numOfExtraChar = 1
                ' Adds " (2)", " (3)" and so on until no file has that name. From the third try
                ' on, the previous " (n)" is removed first, so "A.pdf" becomes "A (2).pdf" and
                ' then "A (3).pdf".
                While File.Exists(strFilePathExist)
                    numOfExtraChar = numOfExtraChar + 1
                    If numOfExtraChar > 2 Then
                        strFilePathExist = strFilePathExist.Replace(" (" & numOfExtraChar - 1 & ")", "")
                        prtFileName = prtFileName.Replace(" (" & numOfExtraChar - 1 & ")", "")
                    End If
                    strFilePathExist = strFilePathExist.Replace(".pdf", "")
                    strFilePathExist = strFilePathExist & " (" & numOfExtraChar & ").pdf"
                    prtFileName = prtFileName.Replace(".pdf", "")
                    prtFileName = prtFileName & " (" & numOfExtraChar & ").pdf"
                End While
                ' With an empty URL nothing is downloaded and the run ends with no result.
                If prtUrlToReadFileFrom.Trim <> "" Then
                    ' Only a fresh start (pointer 0) chooses and deletes the temp file under the
                    ' working directory's "temp" folder. A resume keeps appending to the path the
                    ' earlier run left in strFilePathToWriteFileToTemp.
                    If prtResumeDownloadPointer = 0 Then
                        strFilePathToWriteFileToTemp = Path.Combine(Directory.GetCurrentDirectory, "temp") & Path.DirectorySeparatorChar
                        Directory.CreateDirectory(strFilePathToWriteFileToTemp)
                        strFilePathToWriteFileToTemp = strFilePathToWriteFileToTemp & prtFileName & "_temp"
                        File.Delete(strFilePathToWriteFileToTemp)
                    End If
                    Dim numOfBuffered As Integer
                    Dim totalNumOfBytesToDownload As Long
                    Dim readBuffer As Byte()
                    Dim totalBytesDownloaded As Integer
                    Try
                        Dim requestFileFromUrl As HttpWebRequest
                        requestFileFromUrl = HttpWebRequest.Create(prtUrlToReadFileFrom)
                        requestFileFromUrl.Method = "GET"
                        ' AddRange asks for bytes from the resume point on, so ContentLength is
                        ' only the rest and the pointer is added back for the full size. Example:
                        ' resuming at 40960 with 61440 bytes left gives a total of 102400.
                        requestFileFromUrl.AddRange(prtResumeDownloadPointer)
                        Using responseFile As HttpWebResponse = requestFileFromUrl.GetResponse()
                            totalNumOfBytesToDownload = responseFile.ContentLength + prtResumeDownloadPointer
                            If prtResumeDownloadPointer = 0 Then
                                ' On a fresh start the total is reported once at zero, so the
                                ' label shows the size before the first chunk.
                                bgwDownloadFile.ReportProgress(0, totalNumOfBytesToDownload)
                            End If
                            ' Append mode writes after whatever an earlier run left in the temp
                            ' file. writeStream is a field, so the completion handler can still
                            ' read its position after an exception.
                            writeStream = New FileStream(strFilePathToWriteFileToTemp, FileMode.Append, FileAccess.Write)
                            totalBytesDownloaded = prtResumeDownloadPointer
                            While True
                                ' Checked before each 4096-byte read, so a pause or stop takes
                                ' effect between chunks and the bytes read so far stay in the temp
                                ' file.
                                If bgwDownloadFile.CancellationPending = True Then
                                    Exit While
                                End If
                                readBuffer = New Byte(4095) {}
                                responseFile.GetResponseStream.ReadTimeout = 50
                                numOfBuffered = responseFile.GetResponseStream().Read(readBuffer, 0, readBuffer.Length)
                                totalBytesDownloaded = totalBytesDownloaded + numOfBuffered
                                ' The running byte count travels in ProgressPercentage and the
                                ' total in UserState; a final zero-byte read is also reported
                                ' before the loop ends.
                                bgwDownloadFile.ReportProgress(totalBytesDownloaded, totalNumOfBytesToDownload)
                                If numOfBuffered = 0 Then
                                    Exit While
                                Else
                                    writeStream.Write(readBuffer, 0, numOfBuffered)
                                End If
                            End While
                            ' The file position after the loop becomes the resume point, so a
                            ' paused run continues from the bytes actually written.
                            prtResumeDownloadPointer = writeStream.Position
                            responseFile.GetResponseStream.Close()
                            writeStream.Close()
                        End Using
                        ' A cancelled run keeps the temp file for resuming. Only a finished one is
                        ' moved into the category folder under the unique name.
                        If bgwDownloadFile.CancellationPending = True Then
                            e.Result = "Cancelled"
                            Exit Sub
                        Else
                            e.Result = "Success"
                            File.Move(strFilePathToWriteFileToTemp, strFilePathExist)
                        End If

                        ' The paper row gets the final name, which may carry a " (n)" or "---"
                        ' suffix, along with the category. Doubling quotes keeps an apostrophe in
                        ' the title inside the SQL string. A database error here only releases the
                        ' flag, and the result stays "Success".
                        Do
                            Try
                                While GlobalVars.isDatabaseLocked = True
                                    If bgwDownloadFile.CancellationPending = True Then
                                        e.Result = "Cancelled"
                                        Exit Sub
                                    End If

                                    Dim rndNumber As New Random
                                    System.Threading.Thread.Sleep(rndNumber.Next(10, 300))
                                End While
                                GlobalVars.isDatabaseLocked = True

                                Using ChangeDefaultPathConnection As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                    ChangeDefaultPathConnection.Open()

                                    Dim ChangeDefaultPathCmd As New SQLiteCommand(ChangeDefaultPathConnection)
                                    ChangeDefaultPathCmd.CommandText = "Update tblPapers SET FileName = '" & prtFileName.Replace("'", "''") & "', Category = '" & numOfCategory & "' WHERE Id=" & prtCurrentPaperId & ";"
                                    ChangeDefaultPathCmd.ExecuteNonQuery()
                                End Using
                                GlobalVars.isDatabaseLocked = False
                                Exit Sub
                            Catch ex As Exception
                                GlobalVars.isDatabaseLocked = False
                                Exit Do
                            End Try
                        Loop

                    Catch ex As Exception
                        ' Network and file errors, timeouts among them, go back as text; the
                        ' completion handler picks a message or a restart from it.
                        e.Result = "Exception Error: " & ex.Message
                        Exit Sub
                    End Try
                End If
                Exit Sub
            End If

            ' Reached only when shortening gave up, since every other path above leaves with Exit
            ' Sub.
            Select Case CheckCriticalErrorCounter
                Case 1
                    MessageBox.Show("آدرس فایل + نام فایل بیش از حد طولانی است و ویندوز اجازه‌ی ذخیره نمیدهد. " & vbCrLf & " لطفاً محل ذخیره‌ی فایل را به یک آدرس کوتاه‌تر انتقال دهید.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Result = "Error2"
                    Exit Sub
            End Select

        Catch ex As Exception
            ' Covers failures to create the folder or to build the path; the message suggests
            ' another drive or another account.
            MessageBox.Show("ویندوز اجازه‌ی ایجاد فولدر و ذخیره‌ی فایل در این مسیر را نمی‌دهد." & vbCrLf & " لطفاً مسیر دخیره‌ی فایل را به یک درایو دیگر تغییر داده و یا با یک اکانت دیگر در ویندوز لاگین نمایید.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Result = "Exception Error: " & ex.Message
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each chunk the worker reports, with bytes as the running total and
    ''' totalBytes as the full size.
    ''' </summary>
    Private Sub bgwDownloadFile_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwDownloadFile.ProgressChanged
        Dim bytes As Int32
        Dim totalBytes As Int64
        bytes = e.ProgressPercentage
        totalBytes = e.UserState
        Dim percent As Int16
        ' The CLng is needed because bytes * 100 in Int32 overflows above about 21.4 million
        ' bytes. For example, 51200 of 102400 gives 50.
        ' A server that sends no length gives a total of -1 or 0, and the percent then stays 0.
        If totalBytes > 0 Then percent = CLng(bytes) * 100 / totalBytes
        ' Math.Round gives whole kilobytes, so 1600 bytes shows as 2 KB.
        lblDownloadingPercent.Text = "Downloaded " & Math.Round(bytes / 1024) & " KB of " & Math.Round(totalBytes / 1024) & " KB ( " & percent & "% )"
        prbDownloadFile.Value = percent
    End Sub

    ''' <summary>
    ''' On "Success" it raises the download counters and the use counts of the current server and
    ''' mirror. It then shows the completed panel, and opens the file or closes the window as the
    ''' check boxes say. "Cancelled", "Error1" and "Error2" change nothing here; exception text
    ''' picks a message or a restart.
    ''' </summary>
    Private Sub bgwDownloadFile_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwDownloadFile.RunWorkerCompleted
        Dim strResult As String
        strResult = e.Result
        If strResult = "Success" Then

            Do
                Try
                    While GlobalVars.isDatabaseLocked = True
                        If bgwDownloadFile.CancellationPending = True Then
                            Exit Sub
                        End If

                        Dim rndNumber As New Random
                        System.Threading.Thread.Sleep(rndNumber.Next(10, 300))
                    End While
                    GlobalVars.isDatabaseLocked = True

                    Using StatisticsConnection As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        StatisticsConnection.Open()
                        Dim StatisticsCmd As New SQLiteCommand(StatisticsConnection)

                        ' Both download counters in the single statistics row with Id 1 rise by
                        ' one together.
                        StatisticsCmd.CommandText = "Update tblStatistics SET NumOfSuccessfulDownloads = NumOfSuccessfulDownloads + 1, NumOfSuccessfulDownloadsTemp = NumOfSuccessfulDownloadsTemp + 1 WHERE Id = 1;"
                        StatisticsCmd.ExecuteNonQuery()
                        'Update Servers
                        StatisticsCmd.CommandText = "Update tblServers SET NumOfUses=NumOfUses+1 WHERE Id=" & prtCurrentServer & ";"
                        StatisticsCmd.ExecuteNonQuery()
                        'Update Mirrors
                        StatisticsCmd.CommandText = "Update tblMirrors SET NumOfUses=NumOfUses+1 WHERE Id=" & prtCurrentMirror & ";"
                        StatisticsCmd.ExecuteNonQuery()

                    End Using
                    GlobalVars.isDatabaseLocked = False
                    Exit Do

                Catch ex As Exception
                    GlobalVars.isDatabaseLocked = False
                    Exit Do
                End Try
            Loop

            pnlShowDownloadButton.Visible = False
            pnlDownloadingFile.Visible = False
            pnlDownloadFileCompleted.Visible = True

            ' Makes Enter open the downloaded file.
            Me.AcceptButton = btnOpenPaperFile
            btnOpenPaperFile.Focus()
            ' Uses the folder shown during the download plus the final prtFileName, which the
            ' worker may have shortened or numbered.
            txtShowSaveToPath3.Text = Path.Combine(txtShowSaveToPath2.Text, prtFileName)
            If ckbOpenPaperFile.Checked Then
                OpenWithDesktop(txtShowSaveToPath3.Text)
            End If
            If ckbCloseDownloadWindow.Checked Then
                Me.Close()
            End If

        ElseIf strResult = "Cancelled" Then
            Exit Sub
        ElseIf strResult.Contains("Error1") Then
            Exit Sub
        ElseIf strResult = "Error2" Then
            Exit Sub
        ElseIf strResult.IndexOf("Exception Error: ") > -1 Then

            strResult = strResult.Replace("Exception Error: ", "")
            ' writeStream is the field opened by the worker, so its position is the count of bytes
            ' already in the temp file. It is closed whatever the error. A run that failed before
            ' opening it leaves it Nothing or closed, and the resume point as it was.
            If writeStream IsNot Nothing AndAlso writeStream.CanSeek Then
                prtResumeDownloadPointer = writeStream.Position
                writeStream.Close()
            End If
            ' Errors are told apart only by their exact exception message text.
            If strResult = "The remote server returned an error: (503) Server Unavailable." Then
                MessageBox.Show("متاسفانه سرور پاسخگو نیست" & vbCrLf & " لطفاً چند لحظه‌ی دیگر دوباره امتحان کنید", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf strResult = "The operation has timed out." Then
                ' Paused or stopped downloads (prtCancelDownloadFile) are not restarted here.
                If prtCancelDownloadFile = True Then
                    bgwDownloadFile.Dispose()
                    bgwDownloadFile.CancelAsync()
                ElseIf bgwDownloadFile.IsBusy = False Then
                    ' A timeout restarts the same category. The resume point taken from
                    ' writeStream above makes the new run continue the temp file instead of
                    ' starting over.
                    bgwDownloadFile.RunWorkerAsync(TryCast(cmbCategories.SelectedItem, ListItem).Value)
                End If
            Else
                MessageBox.Show("متاسفانه مشکل عجیبی پیش آمده است" & vbCrLf & " لطفاً پنجره را بسته و دوباره جستجو نمایید", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If


    End Sub

    Private Sub btnPauseDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPauseDownload.Click
        ' The button text itself records whether the download is running or paused. Pausing keeps
        ' the resume point and the temp file; resuming starts a new run that asks the server for
        ' the rest.
        If btnPauseDownload.Text = "Pause Download" Then
            prtCancelDownloadFile = True
            bgwDownloadFile.Dispose()
            bgwDownloadFile.CancelAsync()
            btnPauseDownload.Text = "Resume Download"
        Else
            btnPauseDownload.Text = "Pause Download"
            If bgwDownloadFile.IsBusy = False Then
                bgwDownloadFile.RunWorkerAsync(TryCast(cmbCategories.SelectedItem, ListItem).Value)
            End If
        End If
    End Sub

    Private Sub btnStopDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStopDownload.Click
        ' Unlike pause, stop zeroes the resume pointer, so the next start deletes the temp file
        ' and downloads from the beginning, and the window goes back to the download button panel.
        prtCancelDownloadFile = True
        bgwDownloadFile.Dispose()
        bgwDownloadFile.CancelAsync()
        btnPauseDownload.Text = "Pause Download"
        prtResumeDownloadPointer = 0
        imgLoadingDownload.Visible = False

        pnlShowDownloadButton.Visible = True
        pnlDownloadingFile.Visible = False
        pnlDownloadFileCompleted.Visible = False
        subSetDownloadPanelWithoutCaptcha()
    End Sub

    ''' <summary>
    ''' Stamps the load time into both GlobalVars.LastCaptchaLoad and prtCurrentCaptchaLoad and
    ''' fetches the captcha image from the host that serves the file. It keeps the session cookies
    ''' from the reply and decodes the image into imgCaptchaImage for the completion handler.
    ''' </summary>
    Private Sub bgwLoadCaptcha_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoadCaptcha.DoWork
        GlobalVars.LastCaptchaLoad = Date.Now
        prtCurrentCaptchaLoad = GlobalVars.LastCaptchaLoad

        Dim rgx As Regex
        Dim currentCaptchaUrl As String = String.Empty
        ' Group 1 is the subdomain of the file URL, so the image comes from the same host that
        ' will receive the code. A URL that doesn't match falls back to the host without a
        ' subdomain.
        rgx = New Regex("http:\/\/(.*?).sci-hub.bz\/")
        Dim urlMatch As Match = rgx.Match(prtUrlToReadFileFrom)
        If urlMatch.Success Then
            currentCaptchaUrl = "http://" & urlMatch.Groups(1).Value.ToString() & ".sci-hub.bz/captcha/securimage_show.php"
        Else
            currentCaptchaUrl = "http://sci-hub.bz/captcha/securimage_show.php"
        End If

        Try
            Dim cookies = New CookieContainer
            If GlobalVars.SciHubCfduid <> "" Then
                cookies.Add(New Uri(currentCaptchaUrl), New Cookie("__cfduid", GlobalVars.SciHubCfduid))
            End If

            Dim objHttpWebRequest As HttpWebRequest
            objHttpWebRequest = HttpWebRequest.Create(currentCaptchaUrl)
            objHttpWebRequest.CookieContainer = cookies

            ' The image collects in a fixed 50001-byte buffer at a growing offset, up to 4096
            ' bytes per read, until a read returns 0.
            Dim imageBuffer() As Byte = New Byte(50000) {}

            Dim strSetCookieHeader As String
            Using objWebResponse As HttpWebResponse = objHttpWebRequest.GetResponse()
                ' The Set-Cookie header carries both session cookies. If the header is missing, no
                ' cookie is matched below and the session cookies stay as they were.
                strSetCookieHeader = If(objWebResponse.Headers("Set-Cookie"), "")
                Dim numOfBuffered As Integer
                Dim totalBytesDownloadedForImage As Integer = 0
                While True
                    If bgwLoadCaptcha.CancellationPending Then
                        Exit While
                    End If
                    objWebResponse.GetResponseStream().ReadTimeout = 50
                    numOfBuffered = objWebResponse.GetResponseStream().Read(imageBuffer, totalBytesDownloadedForImage, 4096)
                    totalBytesDownloadedForImage = totalBytesDownloadedForImage + numOfBuffered
                    If numOfBuffered = 0 Then
                        Exit While
                    End If
                End While
                objWebResponse.GetResponseStream().Close()
            End Using

            'search for cfduid for reading captcha later
            rgx = New Regex("__cfduid=(.*?);")
            Dim matches As Match = rgx.Match(strSetCookieHeader)
            If matches.Success Then
                GlobalVars.SciHubCfduid = matches.Groups(1).Value.ToString()
            End If


            'search for PHPSESSID for sending the captcha code later
            rgx = New Regex("PHPSESSID=(.*?);")
            matches = rgx.Match(strSetCookieHeader)
            If matches.Success Then
                prtSciHubPHPSESSID = matches.Groups(1).Value.ToString()
            End If

            Dim strmImageStream As New MemoryStream(imageBuffer)
            ' The image goes through a field, and bgwLoadCaptcha_RunWorkerCompleted puts it in the
            ' picture box on the UI thread.
            imgCaptchaImage = Image.FromStream(strmImageStream)
            e.Result = "Success"
        Catch ex As Exception
            e.Result = "Error Loading Captcha Image: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' A timeout starts this worker again to reload the image. Other errors leave the loading image
    ''' on screen and the captcha hidden.
    ''' </summary>
    Private Sub bgwLoadCaptcha_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLoadCaptcha.RunWorkerCompleted
        Dim strResult As String
        strResult = e.Result
        If strResult = "Success" Then
            imgCaptchaLoading.Visible = False
            imgCaptchaCode.Visible = True
            imgCaptchaCode.Image = imgCaptchaImage
        ElseIf strResult.IndexOf("Error Loading Captcha Image: ") > -1 Then
            strResult = strResult.Replace("Error Loading Captcha Image: ", "")
            If strResult = "The operation has timed out." Then
                If bgwLoadCaptcha.IsBusy = False Then
                    bgwLoadCaptcha.RunWorkerAsync()
                End If
            End If
        End If
    End Sub

    Private Sub btnEditCategory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditCategory.Click
        Dim editCategoriesForm As New EditCategories
        ' ShowDialog blocks until the editor closes, so the refresh below sees any edits made in
        ' it.
        editCategoriesForm.ShowDialog()
        PaperSearch_Activated(Me, EventArgs.Empty) ' Refreshes the categories list, since under Mono closing the dialog does not activate this window
    End Sub

    Private Sub btnOpenPaperFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenPaperFile.Click
        OpenWithDesktop(txtShowSaveToPath3.Text)
    End Sub

    Private Sub btnOpenPaperFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenPaperFolder.Click
        ' The /select switch opens the folder with the downloaded file highlighted, and the quotes
        ' keep a path with spaces together.
        System.Diagnostics.Process.Start("explorer.exe", String.Format("/select,""{0}""", txtShowSaveToPath3.Text))
    End Sub

    Private Sub btnStopSearchFile_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' This only requests a stop; bgwFetchDownloadPage must check CancellationPending for it to
        ' take effect.
        bgwFetchDownloadPage.CancelAsync()
    End Sub

#Region "Properties"

    Public Property prtErrorMsg() As String
        Get
            Return strErrorMsg
        End Get
        Set(ByVal value As String)
            strErrorMsg = value
        End Set
    End Property

    Public Property prtInputType() As String
        Get
            Return strInputType
        End Get
        Set(ByVal value As String)
            strInputType = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the constructor from the text the window was opened with.
    ''' </summary>
    Public Property prtSearchInput() As String
        Get
            Return strSearchInput
        End Get
        Set(ByVal value As String)
            strSearchInput = value
        End Set
    End Property

    Public Property prtDOI() As String
        Get
            Return strDOI
        End Get
        Set(ByVal value As String)
            strDOI = value
        End Set
    End Property

#End Region

End Class
