Imports System.Net
Imports System.IO
Imports System.Security.Cryptography
Imports System.Diagnostics.Process
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PaperSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing the designer components sits in Try so that the base Form's Dispose in Finally
        ' still runs if a component throws while being disposed.
        Try
            ' This check is only true for an explicit Dispose call. Components is Nothing when the
            ' designer created no container-owned components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new object to one of
    ''' these fields moves its handlers to the new object and detaches them from the old one.
    ''' </summary>
    Friend WithEvents pnlSearchSuccess As System.Windows.Forms.Panel
    Friend WithEvents pnlSearchFileSuccess As System.Windows.Forms.Panel
    Friend WithEvents pnlDownloadingFile As System.Windows.Forms.Panel
    Friend WithEvents btnStopDownload As System.Windows.Forms.Button
    Friend WithEvents btnPauseDownload As System.Windows.Forms.Button
    Friend WithEvents lblDownloadingPercent As System.Windows.Forms.Label
    Friend WithEvents txtShowSaveToPath2 As System.Windows.Forms.TextBox
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents prbDownloadFile As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlShowDownloadButton As System.Windows.Forms.Panel
    Friend WithEvents ckbOpenPaperFile As System.Windows.Forms.CheckBox
    Friend WithEvents txtShowSaveToPath As System.Windows.Forms.TextBox
    Friend WithEvents lblSaveToCategory As System.Windows.Forms.Label
    Friend WithEvents btnDownloadFile As System.Windows.Forms.Button
    Friend WithEvents cmbCategories As System.Windows.Forms.ComboBox
    Friend WithEvents btnEditCategory As System.Windows.Forms.Button
    Friend WithEvents pnlDownloadFileCompleted As System.Windows.Forms.Panel
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents btnOpenPaperFolder As System.Windows.Forms.Button
    Friend WithEvents btnOpenPaperFile As System.Windows.Forms.Button
    Friend WithEvents txtShowSaveToPath3 As System.Windows.Forms.TextBox
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents pnlSearchFileError As System.Windows.Forms.Panel
    Friend WithEvents lblPaperFileError As System.Windows.Forms.Label
    Friend WithEvents pnlSearchFileLoading As System.Windows.Forms.Panel
    Friend WithEvents lblSearchFileLog As System.Windows.Forms.Label
    Friend WithEvents lblSearchFile As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtPaperDetails As System.Windows.Forms.TextBox
    Friend WithEvents pnlSearchError As System.Windows.Forms.Panel
    Friend WithEvents btnRetry2 As System.Windows.Forms.Button
    Friend WithEvents lblSearchError As System.Windows.Forms.Label
    ''' <summary>
    ''' Each BackgroundWorker runs DoWork on a thread-pool thread. Controls on this form must be
    ''' touched only from ProgressChanged or RunWorkerCompleted, which are raised on the UI thread.
    ''' </summary>
    Friend WithEvents bgwFetchDownloadPage As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwConnectToMirrors As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwDownloadFile As System.ComponentModel.BackgroundWorker
    Friend WithEvents imgLoadingSearch As System.Windows.Forms.PictureBox
    Friend WithEvents pnlSearching As System.Windows.Forms.Panel
    Friend WithEvents lblSearchInput1 As System.Windows.Forms.Label
    Friend WithEvents btnStopSearchInput As System.Windows.Forms.Button
    Friend WithEvents bgwFetchDOIUsingLink As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwCheckInputSearch As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwFetchMetaDataUsingCrossref As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwFetchAbstract As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnRetry1 As System.Windows.Forms.Button
    Friend WithEvents btnCloseWindow As System.Windows.Forms.Button
    Friend WithEvents btnCloseWindow2 As System.Windows.Forms.Button
    Friend WithEvents lblHelpSearchLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ckbCloseDownloadWindow As System.Windows.Forms.CheckBox
    Friend WithEvents lblSearchLog As System.Windows.Forms.Label
    Friend WithEvents imgCaptchaCode As System.Windows.Forms.PictureBox
    Friend WithEvents txtCaptchaCode As System.Windows.Forms.TextBox
    Friend WithEvents btnNewCaptcha As System.Windows.Forms.Button
    Friend WithEvents lblCaptchaMsg As System.Windows.Forms.Label
    Friend WithEvents bgwLoadCaptcha As System.ComponentModel.BackgroundWorker
    Friend WithEvents imgCaptchaLoading As System.Windows.Forms.PictureBox
    Friend WithEvents bgwCheckFileSize As System.ComponentModel.BackgroundWorker
    Friend WithEvents imgLoadingDownload As System.Windows.Forms.PictureBox
    Friend WithEvents imgHelpIcon As System.Windows.Forms.PictureBox

    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 

    'VARS
    ''' <summary>
    ''' The data is written to this temporary path first. A leftover file here is what a resumed
    ''' download continues from.
    ''' </summary>
    Private strFilePathToWriteFileToTemp As String 'this is the filepath of the existing file already present eg my documnets\books\file.pdf.part
    ''' <summary>
    ''' This is a byte offset into the remote file. It is Integer, so the highest offset it can hold
    ''' is Integer.MaxValue, 2,147,483,647 bytes.
    ''' </summary>
    Private intResumeDownloadPointer As Integer 'where to resume the download from (if file already present)
    ''' <summary>
    ''' Dim at class level declares a Private field. The stream holds the temporary file open while
    ''' the download runs, so it must be closed before that file is renamed or opened.
    ''' </summary>
    Dim writeStream As System.IO.FileStream 'to write to the file
    Private strUrlToReadFileFrom As String 'web path from which file is downloaded
    Private imgCaptchaImage As Image
    Private strFileName As String 'file name as shown to user    
    Private strErrorMsg As String 'store any error message returned during download

    'PAGE VARIABLES

    'STATUS PAGE

    'intCurrentServer is intCurrentSupportedSite, intCurrentMirror is index of the current mirror within intCurrentSupportedSite
    Private strInputType As String, strSearchInput As String, strServerStream As String, strDOI As String, intCurrentServer As Integer, intCurrentMirror As Integer, intCurrentSupportedSite As Integer, intCurrentPaperId As Integer
    'store the DOI of the file or something that can be used to find the file

    'PAGE RESULT    'metadata recieved from SciHub/Gmile/Crossref
    Private strTitle As String, strFirstPage As String, strLastPage As String, strPublisher As String, strAuthor As String
    Private strVolume As String, strIssue As String, strConference As String, strJournal As String, strISSN As String, strISBN As String
    Private strDateMonth As String, strDateYear As String
    Private intMatchStringPendingUpdateId As Integer	'id of the match_string where conflicting info was seen that needs to be logged

    'PAGE FILE DOWNLOAD
    Private bitCancelDownloadFile As Boolean	'when set to 0, dont get downloaded filesize and stop download file
    ''' <summary>
    ''' The download link and the file size are both read from this single saved page, so it must be
    ''' fetched before either of them is looked up.
    ''' </summary>
    Private strFetchedHtmlCode As String	'store the html code fetched from the sci hub page the loaded the search page. It has the download link, filesize and more

    Private bitIsCaptchaNeeded As Boolean
    Private strSciHubPHPSESSID As String
    ''' <summary>
    ''' Until it is assigned, this field holds Date.MinValue, 1/1/0001 00:00:00.
    ''' </summary>
    Private dteCurrentCaptchaLoad As Date


    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 
    '------------------------------------------------------------------------------------------------------------------------------------------------ 

End Class
