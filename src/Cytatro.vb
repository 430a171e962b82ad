' Main window of the application. On load it styles the menu and home controls with a font taken
' from an embedded resource, seeds four default categories when tblCategories is empty, and starts
' bgwServerOpenSynchronization. That worker checks for updates, fetches an ad banner, counts the
' run and reads the donation flag. Menu clicks go through subSetCurrentTab, which moves the
' indicator and switches the four panels. Closing takes two passes: the first FormClosing hides
' the form and starts bgwServerCloseSynchronization, whose completion handler sets
' prtIsServerSynched and closes again. Database writes share GlobalVars.isDatabaseLocked with
' other code.
Imports System.Drawing.Text
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Data.SQLite
Public Class Cytatro
    ''' <summary>
    ''' Holds the one face loaded from the resource; every styled control reads Families(0), so
    ''' InitMoshYekanFont must run before any of those font assignments or indexing the empty
    ''' collection throws.
    ''' </summary>
    Dim pfc As New PrivateFontCollection
    ''' <summary>
    ''' Backing field of prtIsServerSynched; while it is False, FormClosing cancels the close and
    ''' hands the work to the close worker.
    ''' </summary>
    Dim bitIsServerSynched As Boolean
    ''' <summary>
    ''' Unmanaged block given to AddMemoryFont; it is kept for the form's lifetime and freed in
    ''' Cytatro_FormClosed after pfc is disposed.
    ''' </summary>
    Dim fontPtr As IntPtr
    ''' <summary>
    ''' Copies the embedded font to unmanaged memory because AddMemoryFont takes a pointer and a
    ''' length. The loaded face is read later as pfc.Families(0). The collection reads that memory
    ''' as long as it lives, so both are released when the form closes.
    ''' </summary>
    Public Sub InitMoshYekanFont()
        ' The resource byte array is copied whole; its length is the size passed both to the
        ' allocation and to AddMemoryFont.
        Dim fontdata As Byte() = My.Resources.MoshYekan
        Dim dataLen As Integer = My.Resources.MoshYekan.Length
        fontPtr = Marshal.AllocCoTaskMem(dataLen)
        Marshal.Copy(fontdata, 0, fontPtr, dataLen)
        pfc.AddMemoryFont(fontPtr, dataLen)
        RefreshFontMap(pfc)

    End Sub

    ''' <summary>
    ''' Disposes the collection before freeing the memory it reads from. The first close is
    ''' cancelled in FormClosing, so this runs only after the close worker's completion handler
    ''' calls Close again.
    ''' </summary>
    Private Sub Cytatro_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        pfc.Dispose()
        Marshal.FreeCoTaskMem(fontPtr)
    End Sub

    Private Sub Home_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Version is overwritten on every load; the update check, the update link and the About
        ' text all read it.
        My.Settings.Version = "1.86"
        ' btnSearch stays disabled until the first Timer1 tick, which enables it and stops the
        ' timer.
        Timer1.Start()
        btnSearch.Enabled = False
        ' The database reset button is reachable only while a debugger is attached.
        If Debugger.IsAttached Then
            btnInitDatabase.Visible = True
        End If
        ' Starting False makes the first close go through the close synchronization worker.
        prtIsServerSynched = False
        ' Must come before the first New Font(pfc.Families(0), ...) below.
        InitMoshYekanFont()


        ' Hide some panels
        imgLoadingSearch.Visible = False
        pnlSearchError.Visible = False
        pnlSearchSuccess.Visible = False

        ' Edit the main menu buttons styles
        btnMenuHome.TabStop = False
        btnMenuHome.FlatStyle = FlatStyle.Flat
        btnMenuHome.FlatAppearance.BorderSize = 0
        btnMenuHome.BackColor = Color.FromArgb(223, 233, 242)
        btnMenuHome.FlatAppearance.MouseOverBackColor = Color.FromArgb(235, 244, 251)
        btnMenuHome.FlatAppearance.MouseDownBackColor = Color.FromArgb(235, 244, 251)
        ' The size is given as the string "14" and is converted implicitly to the Single em size
        ' in points.
        btnMenuHome.Font = New Font(pfc.Families(0), "14")

        btnMenuPapersList.TabStop = False
        btnMenuPapersList.FlatStyle = FlatStyle.Flat
        btnMenuPapersList.FlatAppearance.BorderSize = 0
        btnMenuPapersList.BackColor = Color.FromArgb(223, 233, 242)
        btnMenuPapersList.FlatAppearance.MouseOverBackColor = Color.FromArgb(235, 244, 251)
        btnMenuPapersList.FlatAppearance.MouseDownBackColor = Color.FromArgb(235, 244, 251)
        btnMenuPapersList.Font = New Font(pfc.Families(0), "11")

        btnMenuDonation.TabStop = False
        btnMenuDonation.FlatStyle = FlatStyle.Flat
        btnMenuDonation.FlatAppearance.BorderSize = 0
        btnMenuDonation.BackColor = Color.FromArgb(223, 233, 242)
        btnMenuDonation.FlatAppearance.MouseOverBackColor = Color.FromArgb(235, 244, 251)
        btnMenuDonation.FlatAppearance.MouseDownBackColor = Color.FromArgb(235, 244, 251)
        btnMenuDonation.Font = New Font(pfc.Families(0), "11")


        ' Reads the download counter from the single statistics row. When at least 2 downloads
        ' have succeeded and AlertDonationMenu is still set, the donation button is tinted green.
        ' If the row with Id 1 is missing, the default colors stay. Opening the donation tab
        ' clears the flag and the tint.
        Using myDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            myDatabase.Open()
            Dim mySearchCommand As New SQLiteCommand(myDatabase)
            mySearchCommand.CommandText = "SELECT NumOfSuccessfulDownloads FROM tblStatistics WHERE Id=1;"
            Using myStatisticsReader As SQLiteDataReader = mySearchCommand.ExecuteReader
                While myStatisticsReader.Read
                    ' The reader value is an Object, compared with 2 through late binding.
                    If (myStatisticsReader("NumOfSuccessfulDownloads") >= 2) Then
                        If (My.Settings.AlertDonationMenu = True) Then
                            btnMenuDonation.BackColor = Color.FromArgb(226, 255, 202)
                            btnMenuDonation.FlatAppearance.MouseOverBackColor = Color.FromArgb(235, 255, 218)
                            btnMenuDonation.FlatAppearance.MouseDownBackColor = Color.FromArgb(235, 255, 218)
                        End If

                    End If
                End While
            End Using
        End Using

        btnMenuAbout.TabStop = False
        btnMenuAbout.FlatStyle = FlatStyle.Flat
        btnMenuAbout.FlatAppearance.BorderSize = 0
        btnMenuAbout.BackColor = Color.FromArgb(223, 233, 242)
        btnMenuAbout.FlatAppearance.MouseOverBackColor = Color.FromArgb(235, 244, 251)
        btnMenuAbout.FlatAppearance.MouseDownBackColor = Color.FromArgb(235, 244, 251)
        btnMenuAbout.Font = New Font(pfc.Families(0), "11")

        ' Edit the main menu separators styles
        lblMenuSeperator1.BackColor = Color.FromArgb(208, 219, 231)
        lblMenuSeperator2.BackColor = Color.FromArgb(208, 219, 231)
        lblMenuSeperator3.BackColor = Color.FromArgb(208, 219, 231)
        lblMenuBottomLine.BackColor = Color.FromArgb(115, 132, 148)
        lblMenuIndicator1.BackColor = Color.FromArgb(213, 109, 47)
        lblMenuIndicator2.BackColor = Color.White

        ' Edit the home tab styles
        lblHelpSearch.LinkBehavior = LinkBehavior.NeverUnderline
        lblEnterPaperLink1.Font = New Font(pfc.Families(0), "11")
        btnSearch.Font = New Font(pfc.Families(0), "14")
        btnSearch.BackColor = Color.FromArgb(223, 233, 242)
        btnReturn1.Font = New Font(pfc.Families(0), "14")
        btnReturn1.BackColor = Color.FromArgb(223, 233, 242)
        btnReturn2.Font = New Font(pfc.Families(0), "14")
        btnReturn2.BackColor = Color.FromArgb(223, 233, 242)
        lblSaveToCategory.Font = New Font(pfc.Families(0), "11")
        lblSearchError.Font = New Font(pfc.Families(0), "14")
        btnDownloadFile.Font = New Font(pfc.Families(0), "14")
        btnEditCategory.Font = New Font(pfc.Families(0), "9")
        lblPaperFileError.Font = New Font(pfc.Families(0), "11")
        lblSearchFile.Font = New Font(pfc.Families(0), "11")
        lblSearchFileLog.Font = New Font(pfc.Families(0), "11")
        btnOpenPaperFile.Font = New Font(pfc.Families(0), "14")
        btnOpenPaperFolder.Font = New Font(pfc.Families(0), "14")
        lblLabel1.Font = New Font(pfc.Families(0), "11")
        lblLabel2.Font = New Font(pfc.Families(0), "14")
        lblLabel3.Font = New Font(pfc.Families(0), "11")
        Label2.Font = New Font(pfc.Families(0), "11")
        btnLunchUpdateLink.Font = New Font(pfc.Families(0), "14")
        btnDonation.Font = New Font(pfc.Families(0), "14")
        btnDonation.BackColor = Color.FromArgb(223, 233, 242)
        btnLunchUpdateLink.Font = New Font(pfc.Families(0), "14")
        btnLunchUpdateLink.BackColor = Color.FromArgb(223, 233, 242)

        ' Initial default categories for the first run
        Dim numOfCategories As Integer = -1

        ' COUNT returns a Long from ExecuteScalar, narrowed into numOfCategories. Only zero counts
        ' as a first run. The initial -1 is never tested, because the assignment either succeeds
        ' or throws out of Load.
        Using myDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            myDatabase.Open()
            Dim mySearchCommand As New SQLiteCommand(myDatabase)
            mySearchCommand.CommandText = "SELECT COUNT(Id) FROM tblCategories;"
            numOfCategories = mySearchCommand.ExecuteScalar()
        End Using

        If (numOfCategories = 0) Then
            ' Actions which should be done on the application first run
            Dim catId As Integer = 1
            ' Each row holds the title, the folder path, the order in the list and IsDefault. Only
            ' Unreads has IsDefault 1. The integer literals become the strings "1" and "0" because
            ' the array is of String.
            Dim defaultCategories(,) As String = {{"Unreads", "C:\Cytatro Downloads\Unreads", "1", 1}, {"Reads", "C:\Cytatro Downloads\Reads", "2", 0}, {"Importants", "C:\Cytatro Downloads\Importants", "3", 0}, {"Others", "C:\Cytatro Downloads\Others", "4", 0}}
            ' catId runs 1 to 4 alongside i, so the ids match the array rows.
            For i As Integer = 0 To defaultCategories.GetUpperBound(0)
                While (True)
                    Try
                        ' Cooperative lock: while another writer holds
                        ' GlobalVars.isDatabaseLocked, wait a random 10 to 300 ms, then take it.
                        ' An exception in the Try releases the flag and drops this insert, so a
                        ' lasting error neither blocks later writers nor repeats forever.
                        While (GlobalVars.isDatabaseLocked)
                            Dim r As New Random()
                            Thread.Sleep(r.Next(10, 300))
                        End While
                        GlobalVars.isDatabaseLocked = True

                        Using myDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                            myDatabase.Open()
                            Dim myCategoryCommand As New SQLiteCommand(myDatabase)
                            ' Temp columns get empty strings, OrderInListTemp 0, IsActive and
                            ' IsActiveTemp 1, IsTemp 0. OrderInList goes in unquoted and IsDefault
                            ' quoted. For i = 0 this yields Id 1, 'Unreads', path 'C:\Cytatro
                            ' Downloads\Unreads', OrderInList 1, IsDefault '1'.
                            myCategoryCommand.CommandText = "INSERT INTO tblCategories (Id, Title, TitleTemp, Path, PathTemp, OrderInList, OrderInListTemp, IsDefault, IsActive, IsActiveTemp, IsTemp) VALUES (" & catId & ",'" & defaultCategories(i, 0) & "'," _
                                                        & "''" & ",'" & defaultCategories(i, 1) & "'," _
                                                         & "''" & "," & defaultCategories(i, 2) & "," _
                                                        & "0" & ",'" & defaultCategories(i, 3) & "',1,1,0);"
                            myCategoryCommand.ExecuteNonQuery()
                        End Using
                        GlobalVars.isDatabaseLocked = False
                        Exit While
                    Catch ex As Exception
                        GlobalVars.isDatabaseLocked = False
                        Exit While
                    End Try
                End While

                ' CreateDirectory also makes missing parent folders and does nothing if the folder
                ' exists. Errors are ignored, so the category row stays even when its folder
                ' cannot be created.
                Try
                    Directory.CreateDirectory(defaultCategories(i, 1))
                Catch ex As Exception
                End Try

                ' Advanced even when the insert was dropped, keeping later ids at their array
                ' position plus one.
                catId += 1
            Next

        End If

        ' Opens on the home tab, which also sets AcceptButton and focus.
        subSetCurrentTab(btnMenuHome)



        ' Runs on a pool thread, so everything it changes on the form goes through Me.Invoke.
        bgwServerOpenSynchronization.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Called from both background workers, so every control change is marshalled with Me.Invoke,
    ''' while settings are written directly. The reply has the form image;destination, and literal
    ''' semicolons inside each part arrive as %SemiCol%. These are decoded only after the split,
    ''' e.g. "a%SemiCol%b;c" gives image "a;b" and destination "c". The outer Try drops any other
    ''' failure.
    ''' </summary>
    Private Sub getAndShowAds(myWebService As com.cytatro.www.WebService)
        Try
            Dim ads As String = String.Empty
            Try
                ' A failed call leaves ads empty, which takes the branch that hides the banner and
                ' clears both settings.
                ads = myWebService.getAds
            Catch ex As Exception

            End Try

            If Not (ads = "") Then
                Me.Invoke(DirectCast(Sub() pbxAdsBanner.Visible = True, Action))
                ' set ads image from web server
                Dim adsSplited() As String = ads.Split(";")
                My.Settings.AdsImageURL = adsSplited(0).Replace("%SemiCol%", ";")
                My.Settings.AdsDestinationURL = adsSplited(1).Replace("%SemiCol%", ";")
                ' PictureBox.Load with a URL downloads synchronously on the UI thread during the
                ' Invoke.
                Me.Invoke(DirectCast(Sub() pbxAdsBanner.Load(My.Settings.AdsImageURL), Action))
                ' Every call that receives ads moves lblBetaMsg up another 100 pixels.
                Me.Invoke(DirectCast(Sub() lblBetaMsg.Location = New Point(lblBetaMsg.Location.X, lblBetaMsg.Location.Y - 100), Action))
            Else
                Me.Invoke(DirectCast(Sub() pbxAdsBanner.Visible = False, Action))
                My.Settings.AdsImageURL = String.Empty
                My.Settings.AdsDestinationURL = String.Empty
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only an absolute http or https URI is opened. An empty or cleared setting fails TryCreate
    ''' and the click does nothing.
    ''' </summary>
    Private Sub pbxAdsBanner_Click(sender As Object, e As EventArgs) Handles pbxAdsBanner.Click
        Dim adsDestination As Uri = Nothing
        If Uri.TryCreate(My.Settings.AdsDestinationURL, UriKind.Absolute, adsDestination) AndAlso
           (adsDestination.Scheme = Uri.UriSchemeHttp OrElse adsDestination.Scheme = Uri.UriSchemeHttps) Then
            OpenWithDesktop(adsDestination.AbsoluteUri)
        End If
    End Sub
    ''' <summary>
    ''' Places two indicator labels at the button's width: lblMenuIndicator1 just under its bottom
    ''' edge and lblMenuIndicator2 one pixel higher, over the button's last row. A 90×40 button at
    ''' (10, 5) puts them at (10, 45) and (10, 44), both 90 wide.
    ''' </summary>
    Private Sub subSetCurrentMenuButton(btnCurrentButton As Button)
        Dim btnCurrentWidth, btnCurrentHeight, btnCurrentLocationX, btnCurrentLocationY As Integer

        btnCurrentWidth = btnCurrentButton.Width
        btnCurrentHeight = btnCurrentButton.Height
        btnCurrentLocationX = btnCurrentButton.Location.X
        btnCurrentLocationY = btnCurrentButton.Location.Y

        lblMenuIndicator1.Width = btnCurrentWidth
        lblMenuIndicator2.Width = btnCurrentWidth

        lblMenuIndicator1.Location = New Point(btnCurrentLocationX, btnCurrentLocationY + btnCurrentHeight)
        lblMenuIndicator2.Location = New Point(btnCurrentLocationX, (btnCurrentLocationY + btnCurrentHeight) - 1)

    End Sub
    ''' <summary>
    ''' Picks the case by the button's Name text, so a renamed menu button matches no case and only
    ''' the indicator moves. The open-sync worker also calls it through Invoke to redraw the home
    ''' tab when an update is found.
    ''' </summary>
    Private Sub subSetCurrentTab(btnCurrentButton As Button)
        subSetCurrentMenuButton(btnCurrentButton)
        Select Case btnCurrentButton.Name
            Case "btnMenuHome"
                ' show home tab
                pnlHome.Visible = True
                pnlPapersList.Visible = False
                pnlDonation.Visible = False
                pnlAbout.Visible = False
                pnlSearch.Visible = True
                pnlSearchError.Visible = False
                pnlSearchSuccess.Visible = False
                ' Home always clears the search box, even when it is already the current tab.
                txtSearchInput.Text = ""
                ' When an update is flagged, the update panel replaces the search panels.
                If (My.Settings.IsUpdateAvailable = True) Then
                    pnlUpdateAvailable.Visible = True
                    pnlSearch.Visible = False
                    pnlSearchError.Visible = False
                    pnlSearchSuccess.Visible = False
                Else
                    pnlUpdateAvailable.Visible = False
                End If
                ' Enter in the form now triggers btnSearch.
                Me.AcceptButton = btnSearch
                btnSearch.Focus()
            Case "btnMenuPapersList"
                ' show paperslist tab
                pnlHome.Visible = False
                pnlPapersList.Visible = True
                pnlDonation.Visible = False
                pnlAbout.Visible = False
            Case "btnMenuDonation"
                ' The first visit to the donation tab clears the alert flag and returns the button
                ' to the normal colors set in Home_Load.
                If (My.Settings.AlertDonationMenu = True) Then
                    My.Settings.AlertDonationMenu = False
                    btnMenuDonation.BackColor = Color.FromArgb(223, 233, 242)
                    btnMenuDonation.FlatAppearance.MouseOverBackColor = Color.FromArgb(235, 244, 251)
                    btnMenuDonation.FlatAppearance.MouseDownBackColor = Color.FromArgb(235, 244, 251)
                End If
                ' Show donation tab
                pnlHome.Visible = False
                pnlPapersList.Visible = False
                pnlDonation.Visible = True
                pnlAbout.Visible = False

                ' Disabled first, and enabled again only when donations are on and the custom
                ' option is already checked.
                txtCustomDonation.Enabled = False
                ' Any value other than True, including the default before the worker has answered,
                ' disables all nine options and the button.
                If Not (My.Settings.IsDonationEnable = True) Then
                    rbtDonation1.Enabled = False
                    rbtDonation2.Enabled = False
                    rbtDonation3.Enabled = False
                    rbtDonation4.Enabled = False
                    rbtDonation5.Enabled = False
                    rbtDonation6.Enabled = False
                    rbtDonation7.Enabled = False
                    rbtDonation8.Enabled = False
                    rbtDonation9.Enabled = False
                    Label4.ForeColor = Color.FromArgb(85, 85, 85)
                    Label6.ForeColor = Color.FromArgb(85, 85, 85)
                    btnDonation.Enabled = False
                    lblDonationDisableMsg.Visible = True
                    lblDonationDisableMsg.Text = "شـمـا کـه هـنـوز اسـتـفـاده‌ی آنـچـنـانـی‌ای از بـرنـامه نکردیـد فـعلاً یـک مـدت اسـتفاده کـنید اگـر راضـی بـودیـد دوباره به این قسمت سر بزنید."
                Else
                    lblDonationDisableMsg.Visible = False
                    If (rbtDonation9.Checked = True) Then
                        txtCustomDonation.Enabled = True
                    End If
                End If

                Me.AcceptButton = btnDonation
                btnDonation.Focus()
            Case "btnMenuAbout"
                pnlHome.Visible = False
                pnlPapersList.Visible = False
                pnlDonation.Visible = False
                pnlAbout.Visible = True
                ' The About text is rebuilt on every visit from Version and WebsiteURLShort.
                lblAbout.Text = "Cytatro Plus 2015" & vbNewLine
                lblAbout.Text += "Version " & My.Settings.Version & " Beta" & vbNewLine
                lblAbout.Text = lblAbout.Text + "Copyright © 2015 " + My.Settings.WebsiteURLShort + ". All rights reserved"
                lblAboutWebsiteLink.Text = "www." + My.Settings.WebsiteURLShort
                lblAboutWebsiteLink.LinkBehavior = LinkBehavior.NeverUnderline
                lblEmailAddress.Text = "info@" + My.Settings.WebsiteURLShort.ToLower
        End Select

    End Sub

    Private Sub btnMenuHome_Click(sender As Object, e As EventArgs) Handles btnMenuHome.Click
        ' sender arrives as Object and is converted implicitly to Button; the same holds for the
        ' three handlers below.
        subSetCurrentTab(sender)
    End Sub

    Private Sub btnMenuPapersList_Click(sender As Object, e As EventArgs) Handles btnMenuPapersList.Click
        subSetCurrentTab(sender)
    End Sub

    Private Sub btnMenuDonation_Click(sender As Object, e As EventArgs) Handles btnMenuDonation.Click
        subSetCurrentTab(sender)
    End Sub

    Private Sub btnMenuAbout_Click(sender As Object, e As EventArgs) Handles btnMenuAbout.Click
        subSetCurrentTab(sender)
    End Sub

    ''' <summary>
    ''' Input is split on backslashes and each trimmed piece opens its own PaperSearch window, 200
    ''' ms apart on the UI thread. "x \ y" opens windows for "x" and "y". A doubled backslash yields
    ''' an empty piece that still opens a window. The box is cleared afterwards.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        If (txtSearchInput.Text.Trim = "") Then
            MessageBox.Show("لطفاً لینک و یا شناسه‌ی مقاله‌ی مورد نظر را وارد نمایید", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Dim args() As String = txtSearchInput.Text.Split("\")

            For Each arg As String In args
                Dim frmSearch As New PaperSearch(arg.Trim)
                frmSearch.Icon = My.Resources.app_icon_searching
                frmSearch.Show()
                Thread.Sleep(200)
            Next

            txtSearchInput.Text = String.Empty
        End If

    End Sub

    Private Sub btnLunchUpdateLink_Click(sender As Object, e As EventArgs) Handles btnLunchUpdateLink.Click
        ' The current Version goes in the query string.
        OpenWithDesktop(My.Settings.WebsiteURL + "/CytatroPlus/Update.aspx?v=" + My.Settings.Version)
    End Sub

    ''' <summary>
    ''' amount and result are both Strings. The preset options store numbers as text, and option 9
    ''' stores the raw box text. TryParse checks it as an Integer and copies the parsed value back
    ''' into result as text. Custom "5000" sends 5000, while "12.5" or an empty box shows the
    ''' warning. With no option checked, amount stays "0" and 0 is sent.
    ''' </summary>
    Private Sub btnDonation_Click(sender As Object, e As EventArgs) Handles btnDonation.Click
        Dim amount As String = 0
        Dim result As String = 0

        If (rbtDonation1.Checked) Then
            amount = 0
        ElseIf (rbtDonation2.Checked) Then
            amount = 800
        ElseIf (rbtDonation3.Checked) Then
            amount = 2000
        ElseIf (rbtDonation4.Checked) Then
            amount = 4000
        ElseIf (rbtDonation5.Checked) Then
            amount = 6000
        ElseIf (rbtDonation6.Checked) Then
            amount = 8000
        ElseIf (rbtDonation7.Checked) Then
            amount = 14000
        ElseIf (rbtDonation8.Checked) Then
            amount = 20000
        ElseIf (rbtDonation9.Checked) Then
            amount = txtCustomDonation.Text
        End If


        If Not (Integer.TryParse(amount, result)) Then
            MessageBox.Show("لطفاً یک عدد صحیح وارد نمایید", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            OpenWithDesktop(My.Settings.WebsiteURL + "/CytatroPlus/Donation.aspx?amount=" + result)

        End If
    End Sub
#Region "BackgroundWorkers"

    ''' <summary>
    ''' Steps run in a fixed order: update check, ads, run counter, donation flag. An exception in
    ''' the update block sets the result to False but does not skip the later steps. For
    ''' "UpdateFiles" only the flag is set and the home tab is redrawn if visible. For
    ''' "UpdateTables", Version is moved to the server's last version only when
    ''' MainClass.subUpdateTables reports True.
    ''' </summary>
    Private Sub bgwServerOpenSynchronization_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwServerOpenSynchronization.DoWork

        Dim bgwResult As Boolean = True
        Dim myWebService As New com.cytatro.www.WebService
        ' Add a general try.. catch for program running before internet accessibility 
        Try
            ' Cleared before the call, so a failed check leaves no stale update notice.
            My.Settings.IsUpdateAvailable = False
            Dim updateStatus As String = myWebService.getUpdateStatus(My.Settings.Version)
            If (updateStatus = "UpdateFiles") Then
                My.Settings.IsUpdateAvailable = True
                ' The visibility check and the redraw both run on the UI thread inside one Invoke.
                Me.Invoke(DirectCast(Sub() If (pnlHome.Visible = True) Then subSetCurrentTab(btnMenuHome), Action))
            ElseIf (updateStatus = "UpdateTables") Then
                Dim cytatroMain As New MainClass

                If (cytatroMain.subUpdateTables = True) Then
                    My.Settings.Version = myWebService.getLastVersion
                End If
            End If

        Catch ex As Exception
            bgwResult = False
        End Try

        ' get and show ads on home tab
        getAndShowAds(myWebService)

        ' Increase number of application run in table statistics
        While (True)
            Try
                ' Waits on and then takes the shared flag, as in the first-run insert. An
                ' exception releases it and the increment is lost.
                While (GlobalVars.isDatabaseLocked)
                    Dim r As New Random()
                    Thread.Sleep(r.Next(10, 300))
                End While
                GlobalVars.isDatabaseLocked = True

                Using myDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    myDatabase.Open()
                    Dim myUpdateCommand As New SQLiteCommand(myDatabase)
                    myUpdateCommand.CommandText = "Update tblStatistics SET NumOfApplicationRuns = NumOfApplicationRuns + 1, NumOfApplicationRunsTemp = NumOfApplicationRunsTemp + 1 WHERE Id = 1;"
                    myUpdateCommand.ExecuteNonQuery()

                End Using
                GlobalVars.isDatabaseLocked = False
                Exit While
            Catch ex As Exception
                GlobalVars.isDatabaseLocked = False
                Exit While
            End Try
        End While

        Try
            ' A failed call keeps the previous IsDonationEnable and marks the run as failed.
            My.Settings.IsDonationEnable = myWebService.isDonationEnable()
        Catch ex As Exception
            bgwResult = False
        End Try

        e.Result = bgwResult

    End Sub

    Private Sub bgwServerOpenSynchronization_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwServerOpenSynchronization.RunWorkerCompleted
        ' Neither branch acts. The outcome only marks whether every server call succeeded.
        If (e.Result = True) Then
            ' sync ok
        Else
            ' sync error
        End If

    End Sub

    ''' <summary>
    ''' Runs after FormClosing has hidden the form. It builds three upload strings plus a MAC
    ''' address and sends them in one syncClosed call. Local data is then cleared separately for
    ''' each part the server confirms, so an unconfirmed part is sent again at the next close.
    ''' </summary>
    Private Sub bgwServerCloseSynchronization_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwServerCloseSynchronization.DoWork
        Dim bgwResult As Boolean = True

        ' Get the network interfaces
        Dim strCurrentOpenedStat As String = String.Empty
        Dim strCurrentFailedSearchesStat As String = String.Empty
        Dim strCurrentOpenedPapers As String = String.Empty
        Dim strCurrentOpenedMacAddress As String = String.Empty
        ' Keeps the first non-empty physical address in enumeration order.
        ' PhysicalAddress.ToString gives hex digits without separators, and an adapter with an
        ' empty address leaves the string empty so the next one is tried.
        Dim nics() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces
        For Each adapter As NetworkInterface In nics
            If (strCurrentOpenedMacAddress = String.Empty) Then
                strCurrentOpenedMacAddress = adapter.GetPhysicalAddress.ToString
            End If
        Next

        While (True)
            Try
                ' Same wait, set, write, clear pattern as the first-run insert; an exception
                ' releases the flag and gives up.
                While (GlobalVars.isDatabaseLocked)
                    Dim r As New Random()
                    Thread.Sleep(r.Next(10, 300))
                End While
                GlobalVars.isDatabaseLocked = True

                Using myDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    myDatabase.Open()
                    Dim myUpdateCommand As New SQLiteCommand(myDatabase)
                    ' Copies this session's use counts into OrderInList before zeroing them. In
                    ' the other order OrderInList would receive zeros.
                    myUpdateCommand.CommandText = "Update tblServers SET OrderInList=NumOfUses;"
                    myUpdateCommand.ExecuteNonQuery()
                    myUpdateCommand.CommandText = "Update tblServers SET NumOfUses=0;"
                    myUpdateCommand.ExecuteNonQuery()

                End Using
                GlobalVars.isDatabaseLocked = False
                Exit While
            Catch ex As Exception
                GlobalVars.isDatabaseLocked = False
                Exit While
            End Try
        End While

        ' Get ads from web server
        Dim myWebService As New com.cytatro.www.WebService
        ' Ads are fetched again here. Invoke still works on the hidden form because its handle
        ' exists until the form closes.
        getAndShowAds(myWebService)

        ' Get general statistics from database
        Using myStatsDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            myStatsDatabase.Open()
            Dim mySearchCommand As New SQLiteCommand(myStatsDatabase)
            mySearchCommand.CommandText = "SELECT * FROM tblStatistics WHERE Id = 1;"
            Dim myStatisticsReader As SQLiteDataReader = mySearchCommand.ExecuteReader
            While (myStatisticsReader.Read)
                ' Five Temp counters in fixed order: searches, successful searches, successful
                ' file searches, downloads, runs, e.g. "3,2,1,1,4". With no Id 1 row the string
                ' stays empty.
                strCurrentOpenedStat = myStatisticsReader("NumOfSearchesTemp") & "," &
                                       myStatisticsReader("NumOfSuccessfulSearchesTemp") & "," &
                                       myStatisticsReader("NumOfSuccessfulFileSearchesTemp") & "," &
                                       myStatisticsReader("NumOfSuccessfulDownloadsTemp") & "," &
                                       myStatisticsReader("NumOfApplicationRunsTemp")
            End While
            myStatisticsReader.Close()
        End Using

        ' Get failed searches
        Using myStatsDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            myStatsDatabase.Open()
            Dim mySearchCommand As New SQLiteCommand(myStatsDatabase)
            mySearchCommand.CommandText = "SELECT * FROM tblFailedSearches;"
            Dim myStatisticsReader As SQLiteDataReader = mySearchCommand.ExecuteReader
            While (myStatisticsReader.Read)
                ' Records are joined with ";" and fields with ",". Semicolons and commas inside
                ' the URL become %SemiCol% and %Comma% so those separators stay unambiguous. Two
                ' rows give ";u1,1,0,0;u2,0,1,0" before the leading separator is removed.
                strCurrentFailedSearchesStat += ";"
                strCurrentFailedSearchesStat += myStatisticsReader("URL").ToString.Replace(";", "%SemiCol%").Replace(",", "%Comma%") + "," &
                                                      myStatisticsReader("IsBadURL") & "," &
                                                      myStatisticsReader("IsValidPublisherButBadURL") & "," &
                                                      myStatisticsReader("IsInvalidPublisher")

            End While
            myStatisticsReader.Close()
            ' Drops the leading ";" that the first record added; an empty table leaves the string
            ' empty.
            If (strCurrentFailedSearchesStat.Length > 0) Then strCurrentFailedSearchesStat = strCurrentFailedSearchesStat.Remove(0, 1)
        End Using

        ' Get the not-synced papers in database
        Using myStatsDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            myStatsDatabase.Open()
            Dim mySearchCommand As New SQLiteCommand(myStatsDatabase)
            ' Unsynced papers with their publisher and venue names. LEFT JOIN keeps papers without
            ' a match, whose names come back empty and are sent as -1. Field order per record:
            ' URL, publisher, DOI, Title, abstract flag, Volume, Issue, FirstPage, LastPage,
            ' venue, ISSN, ISBN, DateMonth, DateYear.
            mySearchCommand.CommandText = "SELECT Publishers.Name as PublisherName,JournalsAndConferences.Name As JournalsAndConferenceName,* FROM tblPapers AS Papers LEFT JOIN tblPublishers AS Publishers ON Papers.PublisherId = Publishers.Id LEFT JOIN tblJournalsAndConferences AS JournalsAndConferences ON Papers.JournalAndConfreneceId = JournalsAndConferences.Id WHERE IsSynced = 0;"
            Using myStatisticsReader As SQLiteDataReader = mySearchCommand.ExecuteReader
                While (myStatisticsReader.Read)
                    strCurrentOpenedPapers += ";"

                    strCurrentOpenedPapers += myStatisticsReader("URL").ToString.Replace(";", "%SemiCol%").Replace(",", "%Comma%") + ","

                    ' Append Publisher Name & PublisherURL & PublisherId
                    If (myStatisticsReader("PublisherName").ToString = "") Then
                        strCurrentOpenedPapers += "-1,"
                    Else
                        ' Only the URL, the two names, DOI and Title are escaped. The numeric and
                        ' code fields are appended as they are.
                        strCurrentOpenedPapers += myStatisticsReader("PublisherName").Replace(";", "%SemiCol%").Replace(",", "%Comma%") & ","
                    End If
                    strCurrentOpenedPapers += myStatisticsReader("DOI").Replace(";", "%SemiCol%").Replace(",", "%Comma%") & ","
                    strCurrentOpenedPapers += myStatisticsReader("Title").Replace(";", "%SemiCol%").Replace(",", "%Comma%") & ","

                    ' Only whether an abstract exists is sent, as True or False, not its text.
                    If (myStatisticsReader("Abstract").Trim <> "") Then
                        strCurrentOpenedPapers += "True,"
                    Else
                        strCurrentOpenedPapers += "False,"
                    End If

                    strCurrentOpenedPapers += myStatisticsReader("Volume") & ","
                    strCurrentOpenedPapers += myStatisticsReader("Issue") & ","
                    strCurrentOpenedPapers += myStatisticsReader("FirstPage") & ","
                    strCurrentOpenedPapers += myStatisticsReader("LastPage") & ","

                    ' JournalID & JournalsAndConference Name
                    If (myStatisticsReader("JournalsAndConferenceName").ToString = "") Then
                        strCurrentOpenedPapers += "-1,"
                    Else
                        strCurrentOpenedPapers += myStatisticsReader("JournalsAndConferenceName").Replace(";", "%SemiCol%").Replace(",", "%Comma%") & ","
                    End If
                    strCurrentOpenedPapers += myStatisticsReader("ISSN") & ","
                    strCurrentOpenedPapers += myStatisticsReader("ISBN") & ","
                    strCurrentOpenedPapers += myStatisticsReader("DateMonth") & ","
                    strCurrentOpenedPapers += myStatisticsReader("DateYear").ToString
                End While
            End Using
            ' Removes the leading ";" as for failed searches.
            If (strCurrentOpenedPapers.Length > 0) Then strCurrentOpenedPapers = strCurrentOpenedPapers.Remove(0, 1)
        End Using

        ' These locals shadow the form field bitIsServerSynched that backs prtIsServerSynched, so
        ' assigning them never changes the closing gate.
        Dim bitIsServerSynched As Boolean = False
        Dim bitIsFailedSearchesSynched As Boolean = False
        Dim bitArePapersSynched As Boolean = False
        ' Send statistics to server
        Dim strSyncClosedResult As String = String.Empty
        Try
            ' On failure the result stays empty, splits into one element, and all three flags
            ' below stay False.
            strSyncClosedResult = myWebService.syncClosed(strCurrentOpenedStat, strCurrentFailedSearchesStat, strCurrentOpenedPapers, strCurrentOpenedMacAddress)
        Catch ex As Exception
        End Try

        ' Check if the server is synched
        Dim arrResult() As String = strSyncClosedResult.Split(";")
        If (arrResult.Length >= 3) Then
            bitIsServerSynched = arrResult(0)
            bitIsFailedSearchesSynched = arrResult(1)
            bitArePapersSynched = arrResult(2)
        End If

        ' If server is synched, reset the temp stats columns in database
        If (bitIsServerSynched = True) Then
            While (True)
                Try
                    While (GlobalVars.isDatabaseLocked)
                        Dim r As New Random()
                        Thread.Sleep(r.Next(10, 300))
                    End While
                    GlobalVars.isDatabaseLocked = True

                    Using myDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        myDatabase.Open()
                        Dim myUpdateCommand As New SQLiteCommand(myDatabase)
                        myUpdateCommand.CommandText = "Update tblStatistics SET NumOfSearchesTemp = 0, NumOfSuccessfulSearchesTemp = 0, NumOfSuccessfulFileSearchesTemp = 0, NumOfSuccessfulDownloadsTemp = 0, NumOfApplicationRunsTemp = 0 WHERE Id = 1;"
                        myUpdateCommand.ExecuteNonQuery()
                    End Using
                    GlobalVars.isDatabaseLocked = False
                    Exit While
                Catch ex As Exception
                    GlobalVars.isDatabaseLocked = False
                    Exit While
                End Try
            End While
        Else
            bgwResult = False
        End If

        ' If failed searches are synched then delete the table
        If (bitIsFailedSearchesSynched = True) Then
            Using myStatsDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                myStatsDatabase.Open()
                Dim mySearchCommand As New SQLiteCommand(myStatsDatabase)
                mySearchCommand.CommandText = "DELETE FROM tblFailedSearches;"
                mySearchCommand.ExecuteNonQuery()
            End Using
        Else
            bgwResult = False
            Console.Write("Sync Failed Searches Failed !!")
        End If

        ' Flags every still-unsynced paper as sent once the server confirms the papers.
        If (bitArePapersSynched = True) Then
            While (True)
                Try
                    While (GlobalVars.isDatabaseLocked)
                        Dim r As New Random()
                        Thread.Sleep(r.Next(10, 300))
                    End While
                    GlobalVars.isDatabaseLocked = True

                    Using myDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        myDatabase.Open()
                        Dim myUpdateCommand As New SQLiteCommand(myDatabase)
                        myUpdateCommand.CommandText = "Update tblPapers SET IsSynced = 1 WHERE IsSynced = 0;"
                        myUpdateCommand.ExecuteNonQuery()
                    End Using
                    GlobalVars.isDatabaseLocked = False
                    Exit While
                Catch ex As Exception
                    GlobalVars.isDatabaseLocked = False
                    Exit While
                End Try
            End While

        Else
            bgwResult = False
            Console.Write("Sync Papers Failed !!")

        End If

        ' True only when all three parts were confirmed.
        e.Result = bgwResult

    End Sub

    Private Sub bgwServerCloseSynchronization_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwServerCloseSynchronization.RunWorkerCompleted
        ' e.Result rethrows the worker's exception, so it is read only when the worker ended
        ' without one.
        If (e.Error Is Nothing AndAlso e.Result = True) Then
            ' Sync done
        Else
            ' Sync error
        End If
        ' Runs whatever the outcome, so the second FormClosing sees True and the form really
        ' closes. This handler runs on the UI thread because the worker was started from it.
        prtIsServerSynched = True
        Me.Close()

    End Sub

#End Region

    Private Sub rbtDonation9_CheckedChanged(sender As Object, e As EventArgs) Handles rbtDonation9.CheckedChanged
        ' Keeps the custom amount box enabled exactly while option 9 is checked.
        txtCustomDonation.Enabled = rbtDonation9.Checked
    End Sub

    Private Sub lblAboutWebsiteLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblAboutWebsiteLink.LinkClicked
        OpenWithDesktop(My.Settings.WebsiteURL)
    End Sub

    Private Sub lblHelpSearch_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblHelpSearch.LinkClicked
        OpenWithDesktop(My.Settings.WebsiteURL + "/cytatroplus/help?q=search")
    End Sub

    ''' <summary>
    ''' Debug-only reset. It first shows InitDatabase modally. The statistics row is then zeroed and
    ''' the paper, venue, failed-search, author-map and author tables emptied, in that order, under
    ''' the shared flag. An exception releases the flag and skips the remaining statements.
    ''' </summary>
    Private Sub btnInitDatabase_Click(sender As Object, e As EventArgs) Handles btnInitDatabase.Click
        Dim initDB As New InitDatabase
        initDB.ShowDialog()
        ' Set version to detect that this is the first run after initDatabase
        My.Settings.Version = "1.8"
        While (True)
            Try
                While (GlobalVars.isDatabaseLocked)
                    Dim r As New Random()
                    Thread.Sleep(r.Next(10, 300))
                End While
                GlobalVars.isDatabaseLocked = True

                Using myDatabase As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    myDatabase.Open()
                    Dim myUpdateCommand As New SQLiteCommand(myDatabase)
                    myUpdateCommand.CommandText = "Update tblStatistics SET NumOfSearches=0,NumOfSearchesTemp=0,NumOfSuccessfulSearches=0,NumOfSuccessfulSearchesTemp=0,NumOfSuccessfulFileSearches=0,NumOfSuccessfulFileSearchesTemp=0,NumOfSuccessfulDownloads=0,NumOfSuccessfulDownloadsTemp=0,NumOfApplicationRuns=0,NumOfApplicationRunsTemp=0 WHERE Id='1';"
                    myUpdateCommand.ExecuteNonQuery()
                    myUpdateCommand.CommandText = "DELETE FROM tblPapers;"
                    myUpdateCommand.ExecuteNonQuery()
                    myUpdateCommand.CommandText = "DELETE FROM tblJournalsAndConferences;"
                    myUpdateCommand.ExecuteNonQuery()
                    myUpdateCommand.CommandText = "DELETE FROM tblFailedSearches;"
                    myUpdateCommand.ExecuteNonQuery()
                    myUpdateCommand.CommandText = "DELETE FROM tblAuthorsMaps;"
                    myUpdateCommand.ExecuteNonQuery()
                    myUpdateCommand.CommandText = "DELETE FROM tblAuthors;"
                    myUpdateCommand.ExecuteNonQuery()

                End Using
                GlobalVars.isDatabaseLocked = False
                Exit While
            Catch ex As Exception
                GlobalVars.isDatabaseLocked = False
                Exit While
            End Try
        End While

    End Sub
    ''' <summary>
    ''' On the first close the form hides and cancels, leaving the close worker running. Its
    ''' completion handler sets the property and closes again, and this handler then lets the close
    ''' go through.
    ''' </summary>
    Private Sub Cytatro_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If (Me.prtIsServerSynched = False) Then
            e.Cancel = True
            Me.Visible = False
            bgwServerCloseSynchronization.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Shared gate between FormClosing and the close worker's completion handler.
    ''' </summary>
    Public Property prtIsServerSynched As Boolean
        Get
            Return bitIsServerSynched
        End Get
        Set(value As Boolean)
            bitIsServerSynched = value
        End Set
    End Property

    Private Sub imgAboutTelegram_Click(sender As Object, e As EventArgs) Handles imgAboutTelegram.Click
        OpenWithDesktop("http://telegram.me/Cytatro")
    End Sub

    Private Sub imAboutTwitter_Click(sender As Object, e As EventArgs) Handles imAboutTwitter.Click
        OpenWithDesktop("https://twitter.com/Cytatro")
    End Sub

    Private Sub imgAboutGooglePlus_Click(sender As Object, e As EventArgs) Handles imgAboutGooglePlus.Click
        OpenWithDesktop("https://plus.google.com/b/100000000000000000000/100000000000000000000")
    End Sub

    Private Sub imgAboutFacebook_Click(sender As Object, e As EventArgs) Handles imgAboutFacebook.Click
        OpenWithDesktop("https://www.facebook.com/Cytatro")
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' One-shot: the first tick enables search and stops the timer.
        btnSearch.Enabled = True
        Timer1.Stop()
    End Sub
End Class
