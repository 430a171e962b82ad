<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cytatro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Cytatro))
        Me.lblEnterPaperLink1 = New System.Windows.Forms.Label()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.lblBetaMsg = New System.Windows.Forms.Label()
        Me.lblHelpSearch = New System.Windows.Forms.LinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pbxAdsBanner = New System.Windows.Forms.PictureBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtSearchInput = New System.Windows.Forms.TextBox()
        Me.imgTextBox = New System.Windows.Forms.PictureBox()
        Me.pnlHome = New System.Windows.Forms.Panel()
        Me.pnlSearchSuccess = New System.Windows.Forms.Panel()
        Me.pnlSearchFileSuccess = New System.Windows.Forms.Panel()
        Me.pnlDownloadingFile = New System.Windows.Forms.Panel()
        Me.btnStopDownload = New System.Windows.Forms.Button()
        Me.btnPauseDownload = New System.Windows.Forms.Button()
        Me.lblDownloadingPercent = New System.Windows.Forms.Label()
        Me.txtShowSaveToPath2 = New System.Windows.Forms.TextBox()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.prbDownloadFile = New System.Windows.Forms.ProgressBar()
        Me.pnlShowDownloadButton = New System.Windows.Forms.Panel()
        Me.ckbOpenPaperFile = New System.Windows.Forms.CheckBox()
        Me.txtShowSaveToPath = New System.Windows.Forms.TextBox()
        Me.lblSaveToCategory = New System.Windows.Forms.Label()
        Me.btnDownloadFile = New System.Windows.Forms.Button()
        Me.cmbCategories = New System.Windows.Forms.ComboBox()
        Me.btnEditCategory = New System.Windows.Forms.Button()
        Me.pnlDownloadFileCompleted = New System.Windows.Forms.Panel()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.btnOpenPaperFolder = New System.Windows.Forms.Button()
        Me.btnOpenPaperFile = New System.Windows.Forms.Button()
        Me.txtShowSaveToPath3 = New System.Windows.Forms.TextBox()
        Me.lblLabel3 = New System.Windows.Forms.Label()
        Me.pnlSearchFileError = New System.Windows.Forms.Panel()
        Me.btnReturn2 = New System.Windows.Forms.Button()
        Me.lblPaperFileError = New System.Windows.Forms.Label()
        Me.pnlSearchFileLoading = New System.Windows.Forms.Panel()
        Me.lblSearchFileLog = New System.Windows.Forms.Label()
        Me.lblSearchFile = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtPaperDetails = New System.Windows.Forms.TextBox()
        Me.pnlUpdateAvailable = New System.Windows.Forms.Panel()
        Me.btnLunchUpdateLink = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlSearchError = New System.Windows.Forms.Panel()
        Me.btnReturn1 = New System.Windows.Forms.Button()
        Me.lblSearchError = New System.Windows.Forms.Label()
        Me.imgLoadingSearch = New System.Windows.Forms.PictureBox()
        Me.btnInitDatabase = New System.Windows.Forms.Button()
        Me.lblMenuBottomLine = New System.Windows.Forms.Label()
        Me.lblMenuSeperator3 = New System.Windows.Forms.Label()
        Me.lblMenuSeperator2 = New System.Windows.Forms.Label()
        Me.lblMenuSeperator1 = New System.Windows.Forms.Label()
        Me.lblMenuIndicator1 = New System.Windows.Forms.Label()
        Me.lblMenuIndicator2 = New System.Windows.Forms.Label()
        Me.pnlPapersList = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlDonation = New System.Windows.Forms.Panel()
        Me.lblDonationDisableMsg = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCustomDonation = New System.Windows.Forms.TextBox()
        Me.rbtDonation9 = New System.Windows.Forms.RadioButton()
        Me.rbtDonation8 = New System.Windows.Forms.RadioButton()
        Me.rbtDonation7 = New System.Windows.Forms.RadioButton()
        Me.rbtDonation1 = New System.Windows.Forms.RadioButton()
        Me.btnDonation = New System.Windows.Forms.Button()
        Me.rbtDonation6 = New System.Windows.Forms.RadioButton()
        Me.rbtDonation5 = New System.Windows.Forms.RadioButton()
        Me.rbtDonation4 = New System.Windows.Forms.RadioButton()
        Me.rbtDonation3 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.rbtDonation2 = New System.Windows.Forms.RadioButton()
        Me.pnlAbout = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.imAboutTwitter = New System.Windows.Forms.PictureBox()
        Me.imgAboutGooglePlus = New System.Windows.Forms.PictureBox()
        Me.imgAboutTelegram = New System.Windows.Forms.PictureBox()
        Me.imgAboutFacebook = New System.Windows.Forms.PictureBox()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblAboutWebsiteLink = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblAbout = New System.Windows.Forms.Label()
        Me.btnMenuAbout = New System.Windows.Forms.Button()
        Me.btnMenuDonation = New System.Windows.Forms.Button()
        Me.btnMenuHome = New System.Windows.Forms.Button()
        Me.btnMenuPapersList = New System.Windows.Forms.Button()
        Me.bgwServerOpenSynchronization = New System.ComponentModel.BackgroundWorker()
        Me.bgwServerCloseSynchronization = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSearch.SuspendLayout()
        CType(Me.pbxAdsBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHome.SuspendLayout()
        Me.pnlSearchSuccess.SuspendLayout()
        Me.pnlSearchFileSuccess.SuspendLayout()
        Me.pnlDownloadingFile.SuspendLayout()
        Me.pnlShowDownloadButton.SuspendLayout()
        Me.pnlDownloadFileCompleted.SuspendLayout()
        Me.pnlSearchFileError.SuspendLayout()
        Me.pnlSearchFileLoading.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUpdateAvailable.SuspendLayout()
        Me.pnlSearchError.SuspendLayout()
        CType(Me.imgLoadingSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPapersList.SuspendLayout()
        Me.pnlDonation.SuspendLayout()
        Me.pnlAbout.SuspendLayout()
        CType(Me.imAboutTwitter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAboutGooglePlus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAboutTelegram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAboutFacebook, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblEnterPaperLink1
        '
        Me.lblEnterPaperLink1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblEnterPaperLink1.AutoSize = True
        Me.lblEnterPaperLink1.Location = New System.Drawing.Point(396, 123)
        Me.lblEnterPaperLink1.Name = "lblEnterPaperLink1"
        Me.lblEnterPaperLink1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblEnterPaperLink1.Size = New System.Drawing.Size(219, 17)
        Me.lblEnterPaperLink1.TabIndex = 5
        Me.lblEnterPaperLink1.Text = "لینک و یا شناسه‌ی          مقاله‌ی مورد نظر را وارد نمایید:"
        Me.lblEnterPaperLink1.UseCompatibleTextRendering = True
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.lblBetaMsg)
        Me.pnlSearch.Controls.Add(Me.lblHelpSearch)
        Me.pnlSearch.Controls.Add(Me.Label9)
        Me.pnlSearch.Controls.Add(Me.pbxAdsBanner)
        Me.pnlSearch.Controls.Add(Me.lblEnterPaperLink1)
        Me.pnlSearch.Controls.Add(Me.btnSearch)
        Me.pnlSearch.Controls.Add(Me.txtSearchInput)
        Me.pnlSearch.Controls.Add(Me.imgTextBox)
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(786, 479)
        Me.pnlSearch.TabIndex = 7
        '
        'lblBetaMsg
        '
        Me.lblBetaMsg.AutoSize = True
        Me.lblBetaMsg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblBetaMsg.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblBetaMsg.Location = New System.Drawing.Point(8, 455)
        Me.lblBetaMsg.Name = "lblBetaMsg"
        Me.lblBetaMsg.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblBetaMsg.Size = New System.Drawing.Size(90, 13)
        Me.lblBetaMsg.TabIndex = 10
        Me.lblBetaMsg.Text = "نسخه‌ی آزمایشی"
        '
        'lblHelpSearch
        '
        Me.lblHelpSearch.ActiveLinkColor = System.Drawing.Color.Gray
        Me.lblHelpSearch.AutoSize = True
        Me.lblHelpSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHelpSearch.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHelpSearch.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblHelpSearch.LinkColor = System.Drawing.SystemColors.ControlDark
        Me.lblHelpSearch.Location = New System.Drawing.Point(245, 304)
        Me.lblHelpSearch.Name = "lblHelpSearch"
        Me.lblHelpSearch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblHelpSearch.Size = New System.Drawing.Size(297, 14)
        Me.lblHelpSearch.TabIndex = 15
        Me.lblHelpSearch.TabStop = True
        Me.lblHelpSearch.Text = "[?] راهنمایی در مورد چگونگی یک جستجوی صحیح و بهینه" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblHelpSearch.VisitedLinkColor = System.Drawing.Color.Silver
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 10.7!)
        Me.Label9.Location = New System.Drawing.Point(572, 124)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 18)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "DOI"
        '
        'pbxAdsBanner
        '
        Me.pbxAdsBanner.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbxAdsBanner.Location = New System.Drawing.Point(0, 377)
        Me.pbxAdsBanner.Name = "pbxAdsBanner"
        Me.pbxAdsBanner.Size = New System.Drawing.Size(784, 100)
        Me.pbxAdsBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxAdsBanner.TabIndex = 11
        Me.pbxAdsBanner.TabStop = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSearch.BackColor = System.Drawing.Color.White
        Me.btnSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSearch.Image = My.Resources.Resources.icon_search
        Me.btnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSearch.Location = New System.Drawing.Point(232, 221)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnSearch.Size = New System.Drawing.Size(322, 78)
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "  جستجو"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSearch.UseCompatibleTextRendering = True
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtSearchInput
        '
        Me.txtSearchInput.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtSearchInput.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSearchInput.Font = New System.Drawing.Font("Microsoft Tai Le", 17.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchInput.Location = New System.Drawing.Point(90, 163)
        Me.txtSearchInput.Name = "txtSearchInput"
        Me.txtSearchInput.Size = New System.Drawing.Size(610, 29)
        Me.txtSearchInput.TabIndex = 4
        '
        'imgTextBox
        '
        Me.imgTextBox.Image = CType(resources.GetObject("imgTextBox.Image"), System.Drawing.Image)
        Me.imgTextBox.Location = New System.Drawing.Point(82, 156)
        Me.imgTextBox.Name = "imgTextBox"
        Me.imgTextBox.Size = New System.Drawing.Size(626, 43)
        Me.imgTextBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgTextBox.TabIndex = 16
        Me.imgTextBox.TabStop = False
        '
        'pnlHome
        '
        Me.pnlHome.Controls.Add(Me.pnlSearch)
        Me.pnlHome.Controls.Add(Me.pnlSearchSuccess)
        Me.pnlHome.Controls.Add(Me.pnlUpdateAvailable)
        Me.pnlHome.Controls.Add(Me.pnlSearchError)
        Me.pnlHome.Controls.Add(Me.imgLoadingSearch)
        Me.pnlHome.Location = New System.Drawing.Point(0, 85)
        Me.pnlHome.Name = "pnlHome"
        Me.pnlHome.Size = New System.Drawing.Size(786, 479)
        Me.pnlHome.TabIndex = 8
        '
        'pnlSearchSuccess
        '
        Me.pnlSearchSuccess.Controls.Add(Me.pnlSearchFileSuccess)
        Me.pnlSearchSuccess.Controls.Add(Me.pnlSearchFileError)
        Me.pnlSearchSuccess.Controls.Add(Me.pnlSearchFileLoading)
        Me.pnlSearchSuccess.Controls.Add(Me.lblTitle)
        Me.pnlSearchSuccess.Controls.Add(Me.txtPaperDetails)
        Me.pnlSearchSuccess.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearchSuccess.Name = "pnlSearchSuccess"
        Me.pnlSearchSuccess.Size = New System.Drawing.Size(786, 479)
        Me.pnlSearchSuccess.TabIndex = 1
        Me.pnlSearchSuccess.Visible = False
        '
        'pnlSearchFileSuccess
        '
        Me.pnlSearchFileSuccess.Controls.Add(Me.pnlDownloadingFile)
        Me.pnlSearchFileSuccess.Controls.Add(Me.pnlShowDownloadButton)
        Me.pnlSearchFileSuccess.Controls.Add(Me.pnlDownloadFileCompleted)
        Me.pnlSearchFileSuccess.Location = New System.Drawing.Point(0, 280)
        Me.pnlSearchFileSuccess.Name = "pnlSearchFileSuccess"
        Me.pnlSearchFileSuccess.Size = New System.Drawing.Size(786, 200)
        Me.pnlSearchFileSuccess.TabIndex = 11
        Me.pnlSearchFileSuccess.Visible = False
        '
        'pnlDownloadingFile
        '
        Me.pnlDownloadingFile.Controls.Add(Me.btnStopDownload)
        Me.pnlDownloadingFile.Controls.Add(Me.btnPauseDownload)
        Me.pnlDownloadingFile.Controls.Add(Me.lblDownloadingPercent)
        Me.pnlDownloadingFile.Controls.Add(Me.txtShowSaveToPath2)
        Me.pnlDownloadingFile.Controls.Add(Me.lblLabel1)
        Me.pnlDownloadingFile.Controls.Add(Me.prbDownloadFile)
        Me.pnlDownloadingFile.Location = New System.Drawing.Point(0, 0)
        Me.pnlDownloadingFile.Name = "pnlDownloadingFile"
        Me.pnlDownloadingFile.Size = New System.Drawing.Size(786, 200)
        Me.pnlDownloadingFile.TabIndex = 20
        Me.pnlDownloadingFile.Visible = False
        '
        'btnStopDownload
        '
        Me.btnStopDownload.Location = New System.Drawing.Point(396, 152)
        Me.btnStopDownload.Name = "btnStopDownload"
        Me.btnStopDownload.Size = New System.Drawing.Size(120, 30)
        Me.btnStopDownload.TabIndex = 20
        Me.btnStopDownload.Text = "Stop Download"
        Me.btnStopDownload.UseVisualStyleBackColor = True
        '
        'btnPauseDownload
        '
        Me.btnPauseDownload.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnPauseDownload.Location = New System.Drawing.Point(270, 152)
        Me.btnPauseDownload.Name = "btnPauseDownload"
        Me.btnPauseDownload.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnPauseDownload.Size = New System.Drawing.Size(120, 30)
        Me.btnPauseDownload.TabIndex = 19
        Me.btnPauseDownload.Text = "Pause Download"
        Me.btnPauseDownload.UseVisualStyleBackColor = True
        '
        'lblDownloadingPercent
        '
        Me.lblDownloadingPercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDownloadingPercent.Location = New System.Drawing.Point(66, 123)
        Me.lblDownloadingPercent.Name = "lblDownloadingPercent"
        Me.lblDownloadingPercent.Size = New System.Drawing.Size(655, 18)
        Me.lblDownloadingPercent.TabIndex = 18
        Me.lblDownloadingPercent.Text = "0%"
        Me.lblDownloadingPercent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtShowSaveToPath2
        '
        Me.txtShowSaveToPath2.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtShowSaveToPath2.Location = New System.Drawing.Point(74, 53)
        Me.txtShowSaveToPath2.Name = "txtShowSaveToPath2"
        Me.txtShowSaveToPath2.ReadOnly = True
        Me.txtShowSaveToPath2.Size = New System.Drawing.Size(554, 22)
        Me.txtShowSaveToPath2.TabIndex = 15
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(629, 54)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabel1.Size = New System.Drawing.Size(64, 17)
        Me.lblLabel1.TabIndex = 14
        Me.lblLabel1.Text = "دخیره در مسیر:"
        Me.lblLabel1.UseCompatibleTextRendering = True
        '
        'prbDownloadFile
        '
        Me.prbDownloadFile.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.prbDownloadFile.Location = New System.Drawing.Point(74, 86)
        Me.prbDownloadFile.Name = "prbDownloadFile"
        Me.prbDownloadFile.Size = New System.Drawing.Size(647, 25)
        Me.prbDownloadFile.TabIndex = 9
        '
        'pnlShowDownloadButton
        '
        Me.pnlShowDownloadButton.Controls.Add(Me.ckbOpenPaperFile)
        Me.pnlShowDownloadButton.Controls.Add(Me.txtShowSaveToPath)
        Me.pnlShowDownloadButton.Controls.Add(Me.lblSaveToCategory)
        Me.pnlShowDownloadButton.Controls.Add(Me.btnDownloadFile)
        Me.pnlShowDownloadButton.Controls.Add(Me.cmbCategories)
        Me.pnlShowDownloadButton.Controls.Add(Me.btnEditCategory)
        Me.pnlShowDownloadButton.Location = New System.Drawing.Point(0, 0)
        Me.pnlShowDownloadButton.Name = "pnlShowDownloadButton"
        Me.pnlShowDownloadButton.Size = New System.Drawing.Size(786, 200)
        Me.pnlShowDownloadButton.TabIndex = 21
        Me.pnlShowDownloadButton.Visible = False
        '
        'ckbOpenPaperFile
        '
        Me.ckbOpenPaperFile.AutoSize = True
        Me.ckbOpenPaperFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ckbOpenPaperFile.Location = New System.Drawing.Point(463, 167)
        Me.ckbOpenPaperFile.Name = "ckbOpenPaperFile"
        Me.ckbOpenPaperFile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ckbOpenPaperFile.Size = New System.Drawing.Size(258, 17)
        Me.ckbOpenPaperFile.TabIndex = 16
        Me.ckbOpenPaperFile.Text = "فایل مقاله را پس از اتمام دانلود به طور خودکار باز کن"
        Me.ckbOpenPaperFile.UseVisualStyleBackColor = True
        '
        'txtShowSaveToPath
        '
        Me.txtShowSaveToPath.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.txtShowSaveToPath.Location = New System.Drawing.Point(150, 52)
        Me.txtShowSaveToPath.Name = "txtShowSaveToPath"
        Me.txtShowSaveToPath.ReadOnly = True
        Me.txtShowSaveToPath.Size = New System.Drawing.Size(274, 25)
        Me.txtShowSaveToPath.TabIndex = 15
        '
        'lblSaveToCategory
        '
        Me.lblSaveToCategory.AutoSize = True
        Me.lblSaveToCategory.Location = New System.Drawing.Point(660, 53)
        Me.lblSaveToCategory.Name = "lblSaveToCategory"
        Me.lblSaveToCategory.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblSaveToCategory.Size = New System.Drawing.Size(41, 17)
        Me.lblSaveToCategory.TabIndex = 14
        Me.lblSaveToCategory.Text = "ذخیره در:"
        Me.lblSaveToCategory.UseCompatibleTextRendering = True
        '
        'btnDownloadFile
        '
        Me.btnDownloadFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnDownloadFile.Image = CType(resources.GetObject("btnDownloadFile.Image"), System.Drawing.Image)
        Me.btnDownloadFile.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDownloadFile.Location = New System.Drawing.Point(68, 88)
        Me.btnDownloadFile.Name = "btnDownloadFile"
        Me.btnDownloadFile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnDownloadFile.Size = New System.Drawing.Size(655, 70)
        Me.btnDownloadFile.TabIndex = 11
        Me.btnDownloadFile.Text = "   دانلود مقاله (1.3 MB)"
        Me.btnDownloadFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownloadFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDownloadFile.UseCompatibleTextRendering = True
        Me.btnDownloadFile.UseVisualStyleBackColor = True
        '
        'cmbCategories
        '
        Me.cmbCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategories.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cmbCategories.FormattingEnabled = True
        Me.cmbCategories.IntegralHeight = False
        Me.cmbCategories.ItemHeight = 17
        Me.cmbCategories.Location = New System.Drawing.Point(428, 52)
        Me.cmbCategories.Name = "cmbCategories"
        Me.cmbCategories.Size = New System.Drawing.Size(230, 25)
        Me.cmbCategories.TabIndex = 12
        '
        'btnEditCategory
        '
        Me.btnEditCategory.Image = CType(resources.GetObject("btnEditCategory.Image"), System.Drawing.Image)
        Me.btnEditCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEditCategory.Location = New System.Drawing.Point(68, 51)
        Me.btnEditCategory.Name = "btnEditCategory"
        Me.btnEditCategory.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btnEditCategory.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnEditCategory.Size = New System.Drawing.Size(80, 28)
        Me.btnEditCategory.TabIndex = 13
        Me.btnEditCategory.Text = " ویرایش"
        Me.btnEditCategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditCategory.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEditCategory.UseCompatibleTextRendering = True
        Me.btnEditCategory.UseVisualStyleBackColor = True
        '
        'pnlDownloadFileCompleted
        '
        Me.pnlDownloadFileCompleted.Controls.Add(Me.lblLabel2)
        Me.pnlDownloadFileCompleted.Controls.Add(Me.btnOpenPaperFolder)
        Me.pnlDownloadFileCompleted.Controls.Add(Me.btnOpenPaperFile)
        Me.pnlDownloadFileCompleted.Controls.Add(Me.txtShowSaveToPath3)
        Me.pnlDownloadFileCompleted.Controls.Add(Me.lblLabel3)
        Me.pnlDownloadFileCompleted.Location = New System.Drawing.Point(0, 0)
        Me.pnlDownloadFileCompleted.Name = "pnlDownloadFileCompleted"
        Me.pnlDownloadFileCompleted.Size = New System.Drawing.Size(786, 200)
        Me.pnlDownloadFileCompleted.TabIndex = 22
        Me.pnlDownloadFileCompleted.Visible = False
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.ForeColor = System.Drawing.Color.DarkGreen
        Me.lblLabel2.Location = New System.Drawing.Point(299, 30)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabel2.Size = New System.Drawing.Size(97, 17)
        Me.lblLabel2.TabIndex = 21
        Me.lblLabel2.Text = "مقاله با موفقیت دانلود شد"
        Me.lblLabel2.UseCompatibleTextRendering = True
        '
        'btnOpenPaperFolder
        '
        Me.btnOpenPaperFolder.Image = CType(resources.GetObject("btnOpenPaperFolder.Image"), System.Drawing.Image)
        Me.btnOpenPaperFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOpenPaperFolder.Location = New System.Drawing.Point(68, 106)
        Me.btnOpenPaperFolder.Name = "btnOpenPaperFolder"
        Me.btnOpenPaperFolder.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnOpenPaperFolder.Size = New System.Drawing.Size(210, 70)
        Me.btnOpenPaperFolder.TabIndex = 20
        Me.btnOpenPaperFolder.Text = "  باز کردن پوشه"
        Me.btnOpenPaperFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenPaperFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenPaperFolder.UseCompatibleTextRendering = True
        Me.btnOpenPaperFolder.UseVisualStyleBackColor = True
        '
        'btnOpenPaperFile
        '
        Me.btnOpenPaperFile.Image = My.Resources.Resources.icon_pdf
        Me.btnOpenPaperFile.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOpenPaperFile.Location = New System.Drawing.Point(280, 106)
        Me.btnOpenPaperFile.Name = "btnOpenPaperFile"
        Me.btnOpenPaperFile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnOpenPaperFile.Size = New System.Drawing.Size(443, 70)
        Me.btnOpenPaperFile.TabIndex = 19
        Me.btnOpenPaperFile.Text = "  مشاهده‌ی مقاله"
        Me.btnOpenPaperFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenPaperFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenPaperFile.UseCompatibleTextRendering = True
        Me.btnOpenPaperFile.UseVisualStyleBackColor = True
        '
        'txtShowSaveToPath3
        '
        Me.txtShowSaveToPath3.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtShowSaveToPath3.Location = New System.Drawing.Point(69, 74)
        Me.txtShowSaveToPath3.Name = "txtShowSaveToPath3"
        Me.txtShowSaveToPath3.ReadOnly = True
        Me.txtShowSaveToPath3.Size = New System.Drawing.Size(558, 22)
        Me.txtShowSaveToPath3.TabIndex = 15
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.Location = New System.Drawing.Point(629, 71)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabel3.Size = New System.Drawing.Size(64, 17)
        Me.lblLabel3.TabIndex = 14
        Me.lblLabel3.Text = "دخیره در مسیر:"
        Me.lblLabel3.UseCompatibleTextRendering = True
        '
        'pnlSearchFileError
        '
        Me.pnlSearchFileError.Controls.Add(Me.btnReturn2)
        Me.pnlSearchFileError.Controls.Add(Me.lblPaperFileError)
        Me.pnlSearchFileError.Location = New System.Drawing.Point(0, 280)
        Me.pnlSearchFileError.Name = "pnlSearchFileError"
        Me.pnlSearchFileError.Size = New System.Drawing.Size(786, 200)
        Me.pnlSearchFileError.TabIndex = 12
        Me.pnlSearchFileError.Visible = False
        '
        'btnReturn2
        '
        Me.btnReturn2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnReturn2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnReturn2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReturn2.Image = My.Resources.Resources.icon_return
        Me.btnReturn2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnReturn2.Location = New System.Drawing.Point(249, 84)
        Me.btnReturn2.Name = "btnReturn2"
        Me.btnReturn2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnReturn2.Size = New System.Drawing.Size(288, 78)
        Me.btnReturn2.TabIndex = 12
        Me.btnReturn2.Text = "بازگشت"
        Me.btnReturn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReturn2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReturn2.UseCompatibleTextRendering = True
        Me.btnReturn2.UseVisualStyleBackColor = False
        '
        'lblPaperFileError
        '
        Me.lblPaperFileError.ForeColor = System.Drawing.Color.Maroon
        Me.lblPaperFileError.Location = New System.Drawing.Point(0, 23)
        Me.lblPaperFileError.Name = "lblPaperFileError"
        Me.lblPaperFileError.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblPaperFileError.Size = New System.Drawing.Size(788, 38)
        Me.lblPaperFileError.TabIndex = 11
        Me.lblPaperFileError.Text = "متاسفانه فایل این مقاله یافت نشد"
        Me.lblPaperFileError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPaperFileError.UseCompatibleTextRendering = True
        '
        'pnlSearchFileLoading
        '
        Me.pnlSearchFileLoading.Controls.Add(Me.lblSearchFileLog)
        Me.pnlSearchFileLoading.Controls.Add(Me.lblSearchFile)
        Me.pnlSearchFileLoading.Controls.Add(Me.PictureBox1)
        Me.pnlSearchFileLoading.Location = New System.Drawing.Point(0, 280)
        Me.pnlSearchFileLoading.Name = "pnlSearchFileLoading"
        Me.pnlSearchFileLoading.Size = New System.Drawing.Size(786, 200)
        Me.pnlSearchFileLoading.TabIndex = 3
        Me.pnlSearchFileLoading.Visible = False
        '
        'lblSearchFileLog
        '
        Me.lblSearchFileLog.Location = New System.Drawing.Point(0, 103)
        Me.lblSearchFileLog.Name = "lblSearchFileLog"
        Me.lblSearchFileLog.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblSearchFileLog.Size = New System.Drawing.Size(786, 25)
        Me.lblSearchFileLog.TabIndex = 12
        Me.lblSearchFileLog.Text = "گزارش جستجوی فایل"
        Me.lblSearchFileLog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSearchFileLog.UseCompatibleTextRendering = True
        '
        'lblSearchFile
        '
        Me.lblSearchFile.Location = New System.Drawing.Point(-3, 78)
        Me.lblSearchFile.Name = "lblSearchFile"
        Me.lblSearchFile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblSearchFile.Size = New System.Drawing.Size(786, 25)
        Me.lblSearchFile.TabIndex = 10
        Me.lblSearchFile.Text = "جستجوی فایل مقاله"
        Me.lblSearchFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSearchFile.UseCompatibleTextRendering = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.Image = My.Resources.Resources.icon_search_ajax_small
        Me.PictureBox1.Location = New System.Drawing.Point(353, -7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(80, 80)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(74, 26)
        Me.lblTitle.MaximumSize = New System.Drawing.Size(654, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(63, 25)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "lblTitle"
        Me.lblTitle.UseCompatibleTextRendering = True
        '
        'txtPaperDetails
        '
        Me.txtPaperDetails.BackColor = System.Drawing.Color.White
        Me.txtPaperDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPaperDetails.Location = New System.Drawing.Point(0, 0)
        Me.txtPaperDetails.Multiline = True
        Me.txtPaperDetails.Name = "txtPaperDetails"
        Me.txtPaperDetails.ReadOnly = True
        Me.txtPaperDetails.Size = New System.Drawing.Size(654, 190)
        Me.txtPaperDetails.TabIndex = 13
        '
        'pnlUpdateAvailable
        '
        Me.pnlUpdateAvailable.Controls.Add(Me.btnLunchUpdateLink)
        Me.pnlUpdateAvailable.Controls.Add(Me.Label2)
        Me.pnlUpdateAvailable.Location = New System.Drawing.Point(0, 0)
        Me.pnlUpdateAvailable.Name = "pnlUpdateAvailable"
        Me.pnlUpdateAvailable.Size = New System.Drawing.Size(786, 479)
        Me.pnlUpdateAvailable.TabIndex = 9
        '
        'btnLunchUpdateLink
        '
        Me.btnLunchUpdateLink.Image = My.Resources.Resources.icon_update
        Me.btnLunchUpdateLink.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLunchUpdateLink.Location = New System.Drawing.Point(283, 211)
        Me.btnLunchUpdateLink.Name = "btnLunchUpdateLink"
        Me.btnLunchUpdateLink.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnLunchUpdateLink.Size = New System.Drawing.Size(220, 75)
        Me.btnLunchUpdateLink.TabIndex = 1
        Me.btnLunchUpdateLink.Text = "  به روز رسانی مقالم !!"
        Me.btnLunchUpdateLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLunchUpdateLink.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLunchUpdateLink.UseCompatibleTextRendering = True
        Me.btnLunchUpdateLink.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label2.Size = New System.Drawing.Size(483, 30)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "نسخه‌ی جدید نرم‌افزار مقالم!! منتشر شده و این نسخه دیگر قابل استفاده نیست." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "لطفاً برای دریافت نسخه‌ی جدید و مشاهده‌ی راهنمای به ر" &
    "وزرسانی بدون از دست رفتن اطلاعات فعلی روی دکمه زیر کلیک نمایید."
        Me.Label2.UseCompatibleTextRendering = True
        '
        'pnlSearchError
        '
        Me.pnlSearchError.Controls.Add(Me.btnReturn1)
        Me.pnlSearchError.Controls.Add(Me.lblSearchError)
        Me.pnlSearchError.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearchError.Name = "pnlSearchError"
        Me.pnlSearchError.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.pnlSearchError.Size = New System.Drawing.Size(786, 479)
        Me.pnlSearchError.TabIndex = 7
        '
        'btnReturn1
        '
        Me.btnReturn1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnReturn1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnReturn1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReturn1.Image = My.Resources.Resources.icon_return
        Me.btnReturn1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnReturn1.Location = New System.Drawing.Point(249, 234)
        Me.btnReturn1.Name = "btnReturn1"
        Me.btnReturn1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnReturn1.Size = New System.Drawing.Size(288, 78)
        Me.btnReturn1.TabIndex = 8
        Me.btnReturn1.Text = "بازگشت"
        Me.btnReturn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReturn1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReturn1.UseCompatibleTextRendering = True
        Me.btnReturn1.UseVisualStyleBackColor = False
        '
        'lblSearchError
        '
        Me.lblSearchError.ForeColor = System.Drawing.Color.Maroon
        Me.lblSearchError.Location = New System.Drawing.Point(30, 111)
        Me.lblSearchError.Name = "lblSearchError"
        Me.lblSearchError.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblSearchError.Size = New System.Drawing.Size(722, 101)
        Me.lblSearchError.TabIndex = 0
        Me.lblSearchError.Text = "lblSearchError"
        Me.lblSearchError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSearchError.UseCompatibleTextRendering = True
        '
        'imgLoadingSearch
        '
        Me.imgLoadingSearch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.imgLoadingSearch.Image = CType(resources.GetObject("imgLoadingSearch.Image"), System.Drawing.Image)
        Me.imgLoadingSearch.Location = New System.Drawing.Point(329, 148)
        Me.imgLoadingSearch.Name = "imgLoadingSearch"
        Me.imgLoadingSearch.Size = New System.Drawing.Size(128, 128)
        Me.imgLoadingSearch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgLoadingSearch.TabIndex = 8
        Me.imgLoadingSearch.TabStop = False
        Me.imgLoadingSearch.Visible = False
        '
        'btnInitDatabase
        '
        Me.btnInitDatabase.Location = New System.Drawing.Point(687, 31)
        Me.btnInitDatabase.Name = "btnInitDatabase"
        Me.btnInitDatabase.Size = New System.Drawing.Size(75, 23)
        Me.btnInitDatabase.TabIndex = 15
        Me.btnInitDatabase.Text = "InitDatabase"
        Me.btnInitDatabase.UseVisualStyleBackColor = True
        Me.btnInitDatabase.Visible = False
        '
        'lblMenuBottomLine
        '
        Me.lblMenuBottomLine.BackColor = System.Drawing.Color.DarkGray
        Me.lblMenuBottomLine.Location = New System.Drawing.Point(0, 85)
        Me.lblMenuBottomLine.Name = "lblMenuBottomLine"
        Me.lblMenuBottomLine.Size = New System.Drawing.Size(784, 2)
        Me.lblMenuBottomLine.TabIndex = 16
        '
        'lblMenuSeperator3
        '
        Me.lblMenuSeperator3.BackColor = System.Drawing.Color.DarkGray
        Me.lblMenuSeperator3.Location = New System.Drawing.Point(132, 0)
        Me.lblMenuSeperator3.Name = "lblMenuSeperator3"
        Me.lblMenuSeperator3.Size = New System.Drawing.Size(2, 85)
        Me.lblMenuSeperator3.TabIndex = 17
        '
        'lblMenuSeperator2
        '
        Me.lblMenuSeperator2.BackColor = System.Drawing.Color.DarkGray
        Me.lblMenuSeperator2.Location = New System.Drawing.Point(266, 0)
        Me.lblMenuSeperator2.Name = "lblMenuSeperator2"
        Me.lblMenuSeperator2.Size = New System.Drawing.Size(2, 85)
        Me.lblMenuSeperator2.TabIndex = 18
        '
        'lblMenuSeperator1
        '
        Me.lblMenuSeperator1.BackColor = System.Drawing.Color.DarkGray
        Me.lblMenuSeperator1.Location = New System.Drawing.Point(525, 0)
        Me.lblMenuSeperator1.Name = "lblMenuSeperator1"
        Me.lblMenuSeperator1.Size = New System.Drawing.Size(2, 85)
        Me.lblMenuSeperator1.TabIndex = 19
        '
        'lblMenuIndicator1
        '
        Me.lblMenuIndicator1.BackColor = System.Drawing.Color.DarkGray
        Me.lblMenuIndicator1.Location = New System.Drawing.Point(0, 85)
        Me.lblMenuIndicator1.Name = "lblMenuIndicator1"
        Me.lblMenuIndicator1.Size = New System.Drawing.Size(150, 2)
        Me.lblMenuIndicator1.TabIndex = 20
        '
        'lblMenuIndicator2
        '
        Me.lblMenuIndicator2.BackColor = System.Drawing.Color.DarkGray
        Me.lblMenuIndicator2.Location = New System.Drawing.Point(0, 85)
        Me.lblMenuIndicator2.Name = "lblMenuIndicator2"
        Me.lblMenuIndicator2.Size = New System.Drawing.Size(150, 2)
        Me.lblMenuIndicator2.TabIndex = 21
        '
        'pnlPapersList
        '
        Me.pnlPapersList.Controls.Add(Me.Label1)
        Me.pnlPapersList.Location = New System.Drawing.Point(0, 85)
        Me.pnlPapersList.Name = "pnlPapersList"
        Me.pnlPapersList.Size = New System.Drawing.Size(786, 479)
        Me.pnlPapersList.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label1.Size = New System.Drawing.Size(741, 109)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDonation
        '
        Me.pnlDonation.Controls.Add(Me.lblDonationDisableMsg)
        Me.pnlDonation.Controls.Add(Me.Label4)
        Me.pnlDonation.Controls.Add(Me.txtCustomDonation)
        Me.pnlDonation.Controls.Add(Me.rbtDonation9)
        Me.pnlDonation.Controls.Add(Me.rbtDonation8)
        Me.pnlDonation.Controls.Add(Me.rbtDonation7)
        Me.pnlDonation.Controls.Add(Me.rbtDonation1)
        Me.pnlDonation.Controls.Add(Me.btnDonation)
        Me.pnlDonation.Controls.Add(Me.rbtDonation6)
        Me.pnlDonation.Controls.Add(Me.rbtDonation5)
        Me.pnlDonation.Controls.Add(Me.rbtDonation4)
        Me.pnlDonation.Controls.Add(Me.rbtDonation3)
        Me.pnlDonation.Controls.Add(Me.Label6)
        Me.pnlDonation.Controls.Add(Me.rbtDonation2)
        Me.pnlDonation.Location = New System.Drawing.Point(0, 85)
        Me.pnlDonation.Name = "pnlDonation"
        Me.pnlDonation.Size = New System.Drawing.Size(786, 479)
        Me.pnlDonation.TabIndex = 10
        '
        'lblDonationDisableMsg
        '
        Me.lblDonationDisableMsg.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblDonationDisableMsg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblDonationDisableMsg.Location = New System.Drawing.Point(51, 70)
        Me.lblDonationDisableMsg.Name = "lblDonationDisableMsg"
        Me.lblDonationDisableMsg.Padding = New System.Windows.Forms.Padding(15, 20, 15, 20)
        Me.lblDonationDisableMsg.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblDonationDisableMsg.Size = New System.Drawing.Size(192, 291)
        Me.lblDonationDisableMsg.TabIndex = 16
        Me.lblDonationDisableMsg.Text = "پیغام غیر فعال بودن این بخش" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblDonationDisableMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label4.Location = New System.Drawing.Point(444, 336)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label4.Size = New System.Drawing.Size(103, 14)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "تومان ارزش داشت."
        '
        'txtCustomDonation
        '
        Me.txtCustomDonation.Location = New System.Drawing.Point(549, 335)
        Me.txtCustomDonation.Name = "txtCustomDonation"
        Me.txtCustomDonation.Size = New System.Drawing.Size(69, 20)
        Me.txtCustomDonation.TabIndex = 14
        '
        'rbtDonation9
        '
        Me.rbtDonation9.AutoSize = True
        Me.rbtDonation9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation9.Location = New System.Drawing.Point(620, 334)
        Me.rbtDonation9.Name = "rbtDonation9"
        Me.rbtDonation9.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation9.Size = New System.Drawing.Size(119, 18)
        Me.rbtDonation9.TabIndex = 13
        Me.rbtDonation9.TabStop = True
        Me.rbtDonation9.Text = "برای من به اندازه‌ی"
        Me.rbtDonation9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation9.UseVisualStyleBackColor = True
        '
        'rbtDonation8
        '
        Me.rbtDonation8.AutoSize = True
        Me.rbtDonation8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation8.Location = New System.Drawing.Point(300, 303)
        Me.rbtDonation8.Name = "rbtDonation8"
        Me.rbtDonation8.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation8.Size = New System.Drawing.Size(438, 18)
        Me.rbtDonation8.TabIndex = 9
        Me.rbtDonation8.TabStop = True
        Me.rbtDonation8.Text = "برای من به اندازه‌ی یکی از کتاب‌های یکی از درس‌هایم ارزش داشت (20000 تومان)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rbtDonation8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation8.UseVisualStyleBackColor = True
        '
        'rbtDonation7
        '
        Me.rbtDonation7.AutoSize = True
        Me.rbtDonation7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation7.Location = New System.Drawing.Point(342, 272)
        Me.rbtDonation7.Name = "rbtDonation7"
        Me.rbtDonation7.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation7.Size = New System.Drawing.Size(396, 18)
        Me.rbtDonation7.TabIndex = 8
        Me.rbtDonation7.TabStop = True
        Me.rbtDonation7.Text = "برای من به اندازه‌ی یک کیلو تخمه‌ی آفتابگردان ارزش داشت (14000 تومان)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rbtDonation7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation7.UseVisualStyleBackColor = True
        '
        'rbtDonation1
        '
        Me.rbtDonation1.AutoSize = True
        Me.rbtDonation1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation1.Location = New System.Drawing.Point(495, 86)
        Me.rbtDonation1.Name = "rbtDonation1"
        Me.rbtDonation1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation1.Size = New System.Drawing.Size(243, 18)
        Me.rbtDonation1.TabIndex = 7
        Me.rbtDonation1.TabStop = True
        Me.rbtDonation1.Text = "از نظر من این نرم‌افزار مفت نمی‌ارزد (0 ریال)"
        Me.rbtDonation1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation1.UseVisualStyleBackColor = True
        '
        'btnDonation
        '
        Me.btnDonation.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnDonation.Image = My.Resources.Resources.icon_donation
        Me.btnDonation.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDonation.Location = New System.Drawing.Point(45, 378)
        Me.btnDonation.Name = "btnDonation"
        Me.btnDonation.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnDonation.Size = New System.Drawing.Size(693, 70)
        Me.btnDonation.TabIndex = 12
        Me.btnDonation.Text = " تایید و ادامه"
        Me.btnDonation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDonation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDonation.UseCompatibleTextRendering = True
        Me.btnDonation.UseVisualStyleBackColor = True
        '
        'rbtDonation6
        '
        Me.rbtDonation6.AutoSize = True
        Me.rbtDonation6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation6.Location = New System.Drawing.Point(330, 241)
        Me.rbtDonation6.Name = "rbtDonation6"
        Me.rbtDonation6.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation6.Size = New System.Drawing.Size(408, 18)
        Me.rbtDonation6.TabIndex = 6
        Me.rbtDonation6.TabStop = True
        Me.rbtDonation6.Text = "برای من به اندازه‌ی یک وعده خوردن پیتزای کوچک ارزش داشت (8000 تومان)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rbtDonation6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation6.UseVisualStyleBackColor = True
        '
        'rbtDonation5
        '
        Me.rbtDonation5.AutoSize = True
        Me.rbtDonation5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation5.Location = New System.Drawing.Point(365, 210)
        Me.rbtDonation5.Name = "rbtDonation5"
        Me.rbtDonation5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation5.Size = New System.Drawing.Size(373, 18)
        Me.rbtDonation5.TabIndex = 5
        Me.rbtDonation5.TabStop = True
        Me.rbtDonation5.Text = "برای من به اندازه‌ی یک پاکت سیگار مارلبرو ارزش داشت (6000 تومان)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rbtDonation5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation5.UseVisualStyleBackColor = True
        '
        'rbtDonation4
        '
        Me.rbtDonation4.AutoSize = True
        Me.rbtDonation4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation4.Location = New System.Drawing.Point(320, 179)
        Me.rbtDonation4.Name = "rbtDonation4"
        Me.rbtDonation4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation4.Size = New System.Drawing.Size(418, 18)
        Me.rbtDonation4.TabIndex = 4
        Me.rbtDonation4.TabStop = True
        Me.rbtDonation4.Text = "برای من به اندازه‌ی خوردن یک وعده ساندویچ فلافل ارزش داشت (4000 تومان)"
        Me.rbtDonation4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation4.UseVisualStyleBackColor = True
        '
        'rbtDonation3
        '
        Me.rbtDonation3.AutoSize = True
        Me.rbtDonation3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation3.Location = New System.Drawing.Point(393, 148)
        Me.rbtDonation3.Name = "rbtDonation3"
        Me.rbtDonation3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation3.Size = New System.Drawing.Size(345, 18)
        Me.rbtDonation3.TabIndex = 3
        Me.rbtDonation3.TabStop = True
        Me.rbtDonation3.Text = "برای من به اندازه‌ی یک بسته آدامس ارزش داشت (2000 تومان)"
        Me.rbtDonation3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation3.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.Location = New System.Drawing.Point(43, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label6.Size = New System.Drawing.Size(697, 51)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'rbtDonation2
        '
        Me.rbtDonation2.AutoSize = True
        Me.rbtDonation2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtDonation2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rbtDonation2.Location = New System.Drawing.Point(263, 117)
        Me.rbtDonation2.Name = "rbtDonation2"
        Me.rbtDonation2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbtDonation2.Size = New System.Drawing.Size(475, 18)
        Me.rbtDonation2.TabIndex = 1
        Me.rbtDonation2.TabStop = True
        Me.rbtDonation2.Text = "برای من به اندازه‌ی یک بار استفاده از تاکسی در یک مسیر کوتاه ارزش داشت (800 توم" &
    "ان)"
        Me.rbtDonation2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtDonation2.UseVisualStyleBackColor = True
        '
        'pnlAbout
        '
        Me.pnlAbout.Controls.Add(Me.Label13)
        Me.pnlAbout.Controls.Add(Me.Label12)
        Me.pnlAbout.Controls.Add(Me.Label11)
        Me.pnlAbout.Controls.Add(Me.Label8)
        Me.pnlAbout.Controls.Add(Me.Label7)
        Me.pnlAbout.Controls.Add(Me.imAboutTwitter)
        Me.pnlAbout.Controls.Add(Me.imgAboutGooglePlus)
        Me.pnlAbout.Controls.Add(Me.imgAboutTelegram)
        Me.pnlAbout.Controls.Add(Me.imgAboutFacebook)
        Me.pnlAbout.Controls.Add(Me.lblEmailAddress)
        Me.pnlAbout.Controls.Add(Me.Label5)
        Me.pnlAbout.Controls.Add(Me.lblAboutWebsiteLink)
        Me.pnlAbout.Controls.Add(Me.Label3)
        Me.pnlAbout.Controls.Add(Me.lblAbout)
        Me.pnlAbout.Location = New System.Drawing.Point(0, 85)
        Me.pnlAbout.Name = "pnlAbout"
        Me.pnlAbout.Size = New System.Drawing.Size(786, 479)
        Me.pnlAbout.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label13.Location = New System.Drawing.Point(250, 310)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label13.Size = New System.Drawing.Size(287, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "مقالم!! را در شبکه‌های اجتماعی به دوستان خود معرفی کنید"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(251, 403)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Facebook"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(332, 403)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Google+"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(413, 403)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Twitter"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(484, 402)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Telegram"
        '
        'imAboutTwitter
        '
        Me.imAboutTwitter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imAboutTwitter.Image = CType(resources.GetObject("imAboutTwitter.Image"), System.Drawing.Image)
        Me.imAboutTwitter.Location = New System.Drawing.Point(400, 335)
        Me.imAboutTwitter.Name = "imAboutTwitter"
        Me.imAboutTwitter.Size = New System.Drawing.Size(64, 64)
        Me.imAboutTwitter.TabIndex = 9
        Me.imAboutTwitter.TabStop = False
        '
        'imgAboutGooglePlus
        '
        Me.imgAboutGooglePlus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgAboutGooglePlus.Image = CType(resources.GetObject("imgAboutGooglePlus.Image"), System.Drawing.Image)
        Me.imgAboutGooglePlus.Location = New System.Drawing.Point(323, 335)
        Me.imgAboutGooglePlus.Name = "imgAboutGooglePlus"
        Me.imgAboutGooglePlus.Size = New System.Drawing.Size(64, 64)
        Me.imgAboutGooglePlus.TabIndex = 8
        Me.imgAboutGooglePlus.TabStop = False
        '
        'imgAboutTelegram
        '
        Me.imgAboutTelegram.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgAboutTelegram.Image = CType(resources.GetObject("imgAboutTelegram.Image"), System.Drawing.Image)
        Me.imgAboutTelegram.Location = New System.Drawing.Point(477, 335)
        Me.imgAboutTelegram.Name = "imgAboutTelegram"
        Me.imgAboutTelegram.Size = New System.Drawing.Size(64, 64)
        Me.imgAboutTelegram.TabIndex = 7
        Me.imgAboutTelegram.TabStop = False
        '
        'imgAboutFacebook
        '
        Me.imgAboutFacebook.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgAboutFacebook.Image = CType(resources.GetObject("imgAboutFacebook.Image"), System.Drawing.Image)
        Me.imgAboutFacebook.Location = New System.Drawing.Point(246, 335)
        Me.imgAboutFacebook.Name = "imgAboutFacebook"
        Me.imgAboutFacebook.Size = New System.Drawing.Size(64, 64)
        Me.imgAboutFacebook.TabIndex = 6
        Me.imgAboutFacebook.TabStop = False
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblEmailAddress.Location = New System.Drawing.Point(258, 443)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblEmailAddress.Size = New System.Drawing.Size(271, 19)
        Me.lblEmailAddress.TabIndex = 5
        Me.lblEmailAddress.Text = "lblEmailAddress"
        Me.lblEmailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEmailAddress.UseCompatibleTextRendering = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(20, 202)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label5.Size = New System.Drawing.Size(738, 43)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = resources.GetString("Label5.Text")
        Me.Label5.UseCompatibleTextRendering = True
        '
        'lblAboutWebsiteLink
        '
        Me.lblAboutWebsiteLink.AutoSize = True
        Me.lblAboutWebsiteLink.Location = New System.Drawing.Point(341, 429)
        Me.lblAboutWebsiteLink.Name = "lblAboutWebsiteLink"
        Me.lblAboutWebsiteLink.Size = New System.Drawing.Size(104, 13)
        Me.lblAboutWebsiteLink.TabIndex = 2
        Me.lblAboutWebsiteLink.TabStop = True
        Me.lblAboutWebsiteLink.Text = "lblAboutWebsiteLink"
        Me.lblAboutWebsiteLink.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(20, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label3.Size = New System.Drawing.Size(738, 70)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.UseCompatibleTextRendering = True
        '
        'lblAbout
        '
        Me.lblAbout.AutoSize = True
        Me.lblAbout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbout.Location = New System.Drawing.Point(27, 38)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(53, 13)
        Me.lblAbout.TabIndex = 0
        Me.lblAbout.Text = "lblAbout"
        '
        'btnMenuAbout
        '
        Me.btnMenuAbout.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMenuAbout.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenuAbout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMenuAbout.Image = My.Resources.Resources.menu_about
        Me.btnMenuAbout.Location = New System.Drawing.Point(0, 0)
        Me.btnMenuAbout.Name = "btnMenuAbout"
        Me.btnMenuAbout.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.btnMenuAbout.Size = New System.Drawing.Size(132, 85)
        Me.btnMenuAbout.TabIndex = 16
        Me.btnMenuAbout.Text = "درباره‌ی مقالم"
        Me.btnMenuAbout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnMenuAbout.UseCompatibleTextRendering = True
        Me.btnMenuAbout.UseVisualStyleBackColor = False
        '
        'btnMenuDonation
        '
        Me.btnMenuDonation.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMenuDonation.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenuDonation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMenuDonation.Image = My.Resources.Resources.menu_donation
        Me.btnMenuDonation.Location = New System.Drawing.Point(134, 0)
        Me.btnMenuDonation.Name = "btnMenuDonation"
        Me.btnMenuDonation.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.btnMenuDonation.Size = New System.Drawing.Size(132, 85)
        Me.btnMenuDonation.TabIndex = 3
        Me.btnMenuDonation.Text = "حمایت از مقالم"
        Me.btnMenuDonation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnMenuDonation.UseCompatibleTextRendering = True
        Me.btnMenuDonation.UseVisualStyleBackColor = False
        '
        'btnMenuHome
        '
        Me.btnMenuHome.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMenuHome.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenuHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMenuHome.FlatAppearance.BorderColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenuHome.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenuHome.Image = CType(resources.GetObject("btnMenuHome.Image"), System.Drawing.Image)
        Me.btnMenuHome.Location = New System.Drawing.Point(527, 0)
        Me.btnMenuHome.Name = "btnMenuHome"
        Me.btnMenuHome.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.btnMenuHome.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnMenuHome.Size = New System.Drawing.Size(257, 85)
        Me.btnMenuHome.TabIndex = 0
        Me.btnMenuHome.Text = " مقالم !!"
        Me.btnMenuHome.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnMenuHome.UseCompatibleTextRendering = True
        Me.btnMenuHome.UseVisualStyleBackColor = False
        '
        'btnMenuPapersList
        '
        Me.btnMenuPapersList.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnMenuPapersList.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenuPapersList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMenuPapersList.Image = My.Resources.Resources.menu_paperslist
        Me.btnMenuPapersList.Location = New System.Drawing.Point(268, 0)
        Me.btnMenuPapersList.Name = "btnMenuPapersList"
        Me.btnMenuPapersList.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.btnMenuPapersList.Size = New System.Drawing.Size(257, 85)
        Me.btnMenuPapersList.TabIndex = 1
        Me.btnMenuPapersList.Text = "لیست مقالات"
        Me.btnMenuPapersList.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnMenuPapersList.UseCompatibleTextRendering = True
        Me.btnMenuPapersList.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'Cytatro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.btnInitDatabase)
        Me.Controls.Add(Me.lblMenuSeperator1)
        Me.Controls.Add(Me.lblMenuSeperator2)
        Me.Controls.Add(Me.lblMenuSeperator3)
        Me.Controls.Add(Me.lblMenuIndicator1)
        Me.Controls.Add(Me.lblMenuIndicator2)
        Me.Controls.Add(Me.btnMenuAbout)
        Me.Controls.Add(Me.btnMenuDonation)
        Me.Controls.Add(Me.btnMenuHome)
        Me.Controls.Add(Me.btnMenuPapersList)
        Me.Controls.Add(Me.lblMenuBottomLine)
        Me.Controls.Add(Me.pnlHome)
        Me.Controls.Add(Me.pnlPapersList)
        Me.Controls.Add(Me.pnlDonation)
        Me.Controls.Add(Me.pnlAbout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Cytatro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cytatro"
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        CType(Me.pbxAdsBanner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHome.ResumeLayout(False)
        Me.pnlHome.PerformLayout()
        Me.pnlSearchSuccess.ResumeLayout(False)
        Me.pnlSearchSuccess.PerformLayout()
        Me.pnlSearchFileSuccess.ResumeLayout(False)
        Me.pnlDownloadingFile.ResumeLayout(False)
        Me.pnlDownloadingFile.PerformLayout()
        Me.pnlShowDownloadButton.ResumeLayout(False)
        Me.pnlShowDownloadButton.PerformLayout()
        Me.pnlDownloadFileCompleted.ResumeLayout(False)
        Me.pnlDownloadFileCompleted.PerformLayout()
        Me.pnlSearchFileError.ResumeLayout(False)
        Me.pnlSearchFileLoading.ResumeLayout(False)
        Me.pnlSearchFileLoading.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUpdateAvailable.ResumeLayout(False)
        Me.pnlUpdateAvailable.PerformLayout()
        Me.pnlSearchError.ResumeLayout(False)
        CType(Me.imgLoadingSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPapersList.ResumeLayout(False)
        Me.pnlDonation.ResumeLayout(False)
        Me.pnlDonation.PerformLayout()
        Me.pnlAbout.ResumeLayout(False)
        Me.pnlAbout.PerformLayout()
        CType(Me.imAboutTwitter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAboutGooglePlus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAboutTelegram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAboutFacebook, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMenuHome As System.Windows.Forms.Button
    Friend WithEvents btnMenuPapersList As System.Windows.Forms.Button
    Friend WithEvents btnMenuDonation As System.Windows.Forms.Button
    Friend WithEvents lblEnterPaperLink1 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents imgLoadingSearch As System.Windows.Forms.PictureBox
    Friend WithEvents pnlHome As System.Windows.Forms.Panel
    Friend WithEvents pnlSearchError As System.Windows.Forms.Panel
    Friend WithEvents lblSearchError As System.Windows.Forms.Label
    Friend WithEvents pnlSearchSuccess As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlSearchFileLoading As System.Windows.Forms.Panel
    Friend WithEvents lblSearchFile As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlSearchFileSuccess As System.Windows.Forms.Panel
    Friend WithEvents pnlSearchFileError As System.Windows.Forms.Panel
    Friend WithEvents btnDownloadFile As System.Windows.Forms.Button
    Friend WithEvents lblPaperFileError As System.Windows.Forms.Label
    Friend WithEvents cmbCategories As System.Windows.Forms.ComboBox
    Friend WithEvents btnEditCategory As System.Windows.Forms.Button
    Friend WithEvents lblSaveToCategory As System.Windows.Forms.Label
    Friend WithEvents txtShowSaveToPath As System.Windows.Forms.TextBox
    Friend WithEvents btnReturn1 As System.Windows.Forms.Button
    Friend WithEvents btnInitDatabase As System.Windows.Forms.Button
    Friend WithEvents txtPaperDetails As System.Windows.Forms.TextBox
    Friend WithEvents btnReturn2 As System.Windows.Forms.Button
    Friend WithEvents lblSearchFileLog As System.Windows.Forms.Label
    Friend WithEvents pnlDownloadingFile As System.Windows.Forms.Panel
    Friend WithEvents lblDownloadingPercent As System.Windows.Forms.Label
    Friend WithEvents txtShowSaveToPath2 As System.Windows.Forms.TextBox
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents prbDownloadFile As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlShowDownloadButton As System.Windows.Forms.Panel
    Friend WithEvents pnlDownloadFileCompleted As System.Windows.Forms.Panel
    Friend WithEvents btnOpenPaperFile As System.Windows.Forms.Button
    Friend WithEvents txtShowSaveToPath3 As System.Windows.Forms.TextBox
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents btnOpenPaperFolder As System.Windows.Forms.Button
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents ckbOpenPaperFile As System.Windows.Forms.CheckBox
    Friend WithEvents btnMenuAbout As System.Windows.Forms.Button
    Friend WithEvents lblMenuBottomLine As System.Windows.Forms.Label
    Friend WithEvents lblMenuSeperator3 As System.Windows.Forms.Label
    Friend WithEvents lblMenuSeperator2 As System.Windows.Forms.Label
    Friend WithEvents lblMenuSeperator1 As System.Windows.Forms.Label
    Friend WithEvents lblMenuIndicator1 As System.Windows.Forms.Label
    Friend WithEvents lblMenuIndicator2 As System.Windows.Forms.Label
    Friend WithEvents pnlPapersList As System.Windows.Forms.Panel
    Friend WithEvents pnlDonation As System.Windows.Forms.Panel
    Friend WithEvents pnlAbout As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlUpdateAvailable As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnLunchUpdateLink As System.Windows.Forms.Button
    Friend WithEvents lblAbout As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblAboutWebsiteLink As System.Windows.Forms.LinkLabel
    Friend WithEvents rbtDonation2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDonation6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDonation5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDonation4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDonation3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rbtDonation8 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDonation7 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDonation1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnDonation As System.Windows.Forms.Button
    Friend WithEvents rbtDonation9 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCustomDonation As System.Windows.Forms.TextBox
    Friend WithEvents lblDonationDisableMsg As System.Windows.Forms.Label
    Friend WithEvents bgwServerOpenSynchronization As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblEmailAddress As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblBetaMsg As System.Windows.Forms.Label
    Friend WithEvents pbxAdsBanner As System.Windows.Forms.PictureBox
    Friend WithEvents btnPauseDownload As System.Windows.Forms.Button
    Friend WithEvents btnStopDownload As System.Windows.Forms.Button
    Friend WithEvents bgwServerCloseSynchronization As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblHelpSearch As System.Windows.Forms.LinkLabel
    Friend WithEvents imAboutTwitter As System.Windows.Forms.PictureBox
    Friend WithEvents imgAboutGooglePlus As System.Windows.Forms.PictureBox
    Friend WithEvents imgAboutTelegram As System.Windows.Forms.PictureBox
    Friend WithEvents imgAboutFacebook As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSearchInput As TextBox
    Friend WithEvents imgTextBox As PictureBox
    Friend WithEvents Timer1 As Timer
End Class
