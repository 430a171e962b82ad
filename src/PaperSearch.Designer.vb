Partial Class PaperSearch
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PaperSearch))
        Me.pnlSearchSuccess = New System.Windows.Forms.Panel()
        Me.pnlShowDownloadButton = New System.Windows.Forms.Panel()
        Me.imgLoadingDownload = New System.Windows.Forms.PictureBox()
        Me.imgCaptchaLoading = New System.Windows.Forms.PictureBox()
        Me.lblCaptchaMsg = New System.Windows.Forms.Label()
        Me.btnNewCaptcha = New System.Windows.Forms.Button()
        Me.txtCaptchaCode = New System.Windows.Forms.TextBox()
        Me.imgCaptchaCode = New System.Windows.Forms.PictureBox()
        Me.ckbCloseDownloadWindow = New System.Windows.Forms.CheckBox()
        Me.ckbOpenPaperFile = New System.Windows.Forms.CheckBox()
        Me.txtShowSaveToPath = New System.Windows.Forms.TextBox()
        Me.lblSaveToCategory = New System.Windows.Forms.Label()
        Me.btnDownloadFile = New System.Windows.Forms.Button()
        Me.cmbCategories = New System.Windows.Forms.ComboBox()
        Me.btnEditCategory = New System.Windows.Forms.Button()
        Me.pnlSearchFileSuccess = New System.Windows.Forms.Panel()
        Me.pnlDownloadFileCompleted = New System.Windows.Forms.Panel()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.btnOpenPaperFolder = New System.Windows.Forms.Button()
        Me.btnOpenPaperFile = New System.Windows.Forms.Button()
        Me.txtShowSaveToPath3 = New System.Windows.Forms.TextBox()
        Me.lblLabel3 = New System.Windows.Forms.Label()
        Me.pnlDownloadingFile = New System.Windows.Forms.Panel()
        Me.btnStopDownload = New System.Windows.Forms.Button()
        Me.btnPauseDownload = New System.Windows.Forms.Button()
        Me.lblDownloadingPercent = New System.Windows.Forms.Label()
        Me.txtShowSaveToPath2 = New System.Windows.Forms.TextBox()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.prbDownloadFile = New System.Windows.Forms.ProgressBar()
        Me.pnlSearchFileError = New System.Windows.Forms.Panel()
        Me.btnCloseWindow = New System.Windows.Forms.Button()
        Me.btnRetry1 = New System.Windows.Forms.Button()
        Me.lblPaperFileError = New System.Windows.Forms.Label()
        Me.pnlSearchFileLoading = New System.Windows.Forms.Panel()
        Me.lblSearchFileLog = New System.Windows.Forms.Label()
        Me.lblSearchFile = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtPaperDetails = New System.Windows.Forms.TextBox()
        Me.pnlSearchError = New System.Windows.Forms.Panel()
        Me.imgHelpIcon = New System.Windows.Forms.PictureBox()
        Me.lblHelpSearchLink = New System.Windows.Forms.LinkLabel()
        Me.btnCloseWindow2 = New System.Windows.Forms.Button()
        Me.btnRetry2 = New System.Windows.Forms.Button()
        Me.lblSearchError = New System.Windows.Forms.Label()
        Me.bgwFetchDownloadPage = New System.ComponentModel.BackgroundWorker()
        Me.bgwConnectToMirrors = New System.ComponentModel.BackgroundWorker()
        Me.bgwDownloadFile = New System.ComponentModel.BackgroundWorker()
        Me.pnlSearching = New System.Windows.Forms.Panel()
        Me.lblSearchLog = New System.Windows.Forms.Label()
        Me.btnStopSearchInput = New System.Windows.Forms.Button()
        Me.lblSearchInput1 = New System.Windows.Forms.Label()
        Me.imgLoadingSearch = New System.Windows.Forms.PictureBox()
        Me.bgwFetchDOIUsingLink = New System.ComponentModel.BackgroundWorker()
        Me.bgwCheckInputSearch = New System.ComponentModel.BackgroundWorker()
        Me.bgwFetchMetaDataUsingCrossref = New System.ComponentModel.BackgroundWorker()
        Me.bgwFetchAbstract = New System.ComponentModel.BackgroundWorker()
        Me.bgwLoadCaptcha = New System.ComponentModel.BackgroundWorker()
        Me.bgwCheckFileSize = New System.ComponentModel.BackgroundWorker()
        Me.pnlSearchSuccess.SuspendLayout()
        Me.pnlShowDownloadButton.SuspendLayout()
        CType(Me.imgLoadingDownload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCaptchaLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCaptchaCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchFileSuccess.SuspendLayout()
        Me.pnlDownloadFileCompleted.SuspendLayout()
        Me.pnlDownloadingFile.SuspendLayout()
        Me.pnlSearchFileError.SuspendLayout()
        Me.pnlSearchFileLoading.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchError.SuspendLayout()
        CType(Me.imgHelpIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearching.SuspendLayout()
        CType(Me.imgLoadingSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlSearchSuccess
        '
        Me.pnlSearchSuccess.Controls.Add(Me.pnlShowDownloadButton)
        Me.pnlSearchSuccess.Controls.Add(Me.pnlSearchFileSuccess)
        Me.pnlSearchSuccess.Controls.Add(Me.pnlSearchFileError)
        Me.pnlSearchSuccess.Controls.Add(Me.pnlSearchFileLoading)
        Me.pnlSearchSuccess.Controls.Add(Me.lblTitle)
        Me.pnlSearchSuccess.Controls.Add(Me.txtPaperDetails)
        Me.pnlSearchSuccess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSearchSuccess.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearchSuccess.Name = "pnlSearchSuccess"
        Me.pnlSearchSuccess.Size = New System.Drawing.Size(784, 562)
        Me.pnlSearchSuccess.TabIndex = 2
        Me.pnlSearchSuccess.Visible = False
        '
        'pnlShowDownloadButton
        '
        Me.pnlShowDownloadButton.Controls.Add(Me.imgLoadingDownload)
        Me.pnlShowDownloadButton.Controls.Add(Me.imgCaptchaLoading)
        Me.pnlShowDownloadButton.Controls.Add(Me.lblCaptchaMsg)
        Me.pnlShowDownloadButton.Controls.Add(Me.btnNewCaptcha)
        Me.pnlShowDownloadButton.Controls.Add(Me.txtCaptchaCode)
        Me.pnlShowDownloadButton.Controls.Add(Me.imgCaptchaCode)
        Me.pnlShowDownloadButton.Controls.Add(Me.ckbCloseDownloadWindow)
        Me.pnlShowDownloadButton.Controls.Add(Me.ckbOpenPaperFile)
        Me.pnlShowDownloadButton.Controls.Add(Me.txtShowSaveToPath)
        Me.pnlShowDownloadButton.Controls.Add(Me.lblSaveToCategory)
        Me.pnlShowDownloadButton.Controls.Add(Me.btnDownloadFile)
        Me.pnlShowDownloadButton.Controls.Add(Me.cmbCategories)
        Me.pnlShowDownloadButton.Controls.Add(Me.btnEditCategory)
        Me.pnlShowDownloadButton.Location = New System.Drawing.Point(0, 334)
        Me.pnlShowDownloadButton.Name = "pnlShowDownloadButton"
        Me.pnlShowDownloadButton.Size = New System.Drawing.Size(786, 231)
        Me.pnlShowDownloadButton.TabIndex = 21
        Me.pnlShowDownloadButton.Visible = False
        '
        'imgLoadingDownload
        '
        Me.imgLoadingDownload.Image = CType(resources.GetObject("imgLoadingDownload.Image"), System.Drawing.Image)
        Me.imgLoadingDownload.Location = New System.Drawing.Point(167, 206)
        Me.imgLoadingDownload.Name = "imgLoadingDownload"
        Me.imgLoadingDownload.Size = New System.Drawing.Size(30, 10)
        Me.imgLoadingDownload.TabIndex = 23
        Me.imgLoadingDownload.TabStop = False
        Me.imgLoadingDownload.Visible = False
        '
        'imgCaptchaLoading
        '
        Me.imgCaptchaLoading.Image = My.Resources.Resources.loading_captcha
        Me.imgCaptchaLoading.Location = New System.Drawing.Point(586, 126)
        Me.imgCaptchaLoading.Name = "imgCaptchaLoading"
        Me.imgCaptchaLoading.Size = New System.Drawing.Size(48, 48)
        Me.imgCaptchaLoading.TabIndex = 22
        Me.imgCaptchaLoading.TabStop = False
        '
        'lblCaptchaMsg
        '
        Me.lblCaptchaMsg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblCaptchaMsg.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblCaptchaMsg.Location = New System.Drawing.Point(40, 203)
        Me.lblCaptchaMsg.Name = "lblCaptchaMsg"
        Me.lblCaptchaMsg.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblCaptchaMsg.Size = New System.Drawing.Size(692, 16)
        Me.lblCaptchaMsg.TabIndex = 21
        Me.lblCaptchaMsg.Text = "کد بالا را وارد کرده و کلید اینتر را فشار دهید، اگر کد خوانا نیست بر روی دریافت ک" & _
            "د جدید کلیک کنید"
        Me.lblCaptchaMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNewCaptcha
        '
        Me.btnNewCaptcha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnNewCaptcha.Image = CType(resources.GetObject("btnNewCaptcha.Image"), System.Drawing.Image)
        Me.btnNewCaptcha.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNewCaptcha.Location = New System.Drawing.Point(327, 153)
        Me.btnNewCaptcha.Name = "btnNewCaptcha"
        Me.btnNewCaptcha.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnNewCaptcha.Size = New System.Drawing.Size(158, 42)
        Me.btnNewCaptcha.TabIndex = 20
        Me.btnNewCaptcha.Text = "  دریافت کد جدید"
        Me.btnNewCaptcha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewCaptcha.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNewCaptcha.UseVisualStyleBackColor = True
        '
        'txtCaptchaCode
        '
        Me.txtCaptchaCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCaptchaCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtCaptchaCode.Location = New System.Drawing.Point(328, 106)
        Me.txtCaptchaCode.Name = "txtCaptchaCode"
        Me.txtCaptchaCode.Size = New System.Drawing.Size(156, 45)
        Me.txtCaptchaCode.TabIndex = 19
        Me.txtCaptchaCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'imgCaptchaCode
        '
        Me.imgCaptchaCode.InitialImage = My.Resources.Resources.icon_settings
        Me.imgCaptchaCode.Location = New System.Drawing.Point(488, 105)
        Me.imgCaptchaCode.Name = "imgCaptchaCode"
        Me.imgCaptchaCode.Size = New System.Drawing.Size(244, 90)
        Me.imgCaptchaCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgCaptchaCode.TabIndex = 18
        Me.imgCaptchaCode.TabStop = False
        '
        'ckbCloseDownloadWindow
        '
        Me.ckbCloseDownloadWindow.AutoSize = True
        Me.ckbCloseDownloadWindow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ckbCloseDownloadWindow.Location = New System.Drawing.Point(489, 40)
        Me.ckbCloseDownloadWindow.Name = "ckbCloseDownloadWindow"
        Me.ckbCloseDownloadWindow.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ckbCloseDownloadWindow.Size = New System.Drawing.Size(244, 17)
        Me.ckbCloseDownloadWindow.TabIndex = 17
        Me.ckbCloseDownloadWindow.Text = "این پنجره را پس از اتمام دانلود به طور خودکار ببند"
        Me.ckbCloseDownloadWindow.UseVisualStyleBackColor = True
        '
        'ckbOpenPaperFile
        '
        Me.ckbOpenPaperFile.AutoSize = True
        Me.ckbOpenPaperFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ckbOpenPaperFile.Location = New System.Drawing.Point(475, 19)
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
        Me.txtShowSaveToPath.Location = New System.Drawing.Point(124, 68)
        Me.txtShowSaveToPath.Name = "txtShowSaveToPath"
        Me.txtShowSaveToPath.ReadOnly = True
        Me.txtShowSaveToPath.Size = New System.Drawing.Size(312, 25)
        Me.txtShowSaveToPath.TabIndex = 15
        '
        'lblSaveToCategory
        '
        Me.lblSaveToCategory.AutoSize = True
        Me.lblSaveToCategory.Location = New System.Drawing.Point(674, 69)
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
        Me.btnDownloadFile.Location = New System.Drawing.Point(40, 105)
        Me.btnDownloadFile.Name = "btnDownloadFile"
        Me.btnDownloadFile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnDownloadFile.Size = New System.Drawing.Size(285, 90)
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
        Me.cmbCategories.Location = New System.Drawing.Point(440, 68)
        Me.cmbCategories.Name = "cmbCategories"
        Me.cmbCategories.Size = New System.Drawing.Size(230, 25)
        Me.cmbCategories.TabIndex = 12
        '
        'btnEditCategory
        '
        Me.btnEditCategory.Image = CType(resources.GetObject("btnEditCategory.Image"), System.Drawing.Image)
        Me.btnEditCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEditCategory.Location = New System.Drawing.Point(40, 67)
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
        'pnlSearchFileSuccess
        '
        Me.pnlSearchFileSuccess.Controls.Add(Me.pnlDownloadingFile)
        Me.pnlSearchFileSuccess.Controls.Add(Me.pnlDownloadFileCompleted)
        Me.pnlSearchFileSuccess.Location = New System.Drawing.Point(0, 365)
        Me.pnlSearchFileSuccess.Name = "pnlSearchFileSuccess"
        Me.pnlSearchFileSuccess.Size = New System.Drawing.Size(786, 200)
        Me.pnlSearchFileSuccess.TabIndex = 11
        Me.pnlSearchFileSuccess.Visible = False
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
        Me.lblLabel2.Location = New System.Drawing.Point(299, 22)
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
        Me.btnOpenPaperFolder.Location = New System.Drawing.Point(68, 98)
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
        Me.btnOpenPaperFile.Location = New System.Drawing.Point(280, 98)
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
        Me.txtShowSaveToPath3.Location = New System.Drawing.Point(69, 66)
        Me.txtShowSaveToPath3.Name = "txtShowSaveToPath3"
        Me.txtShowSaveToPath3.ReadOnly = True
        Me.txtShowSaveToPath3.Size = New System.Drawing.Size(558, 22)
        Me.txtShowSaveToPath3.TabIndex = 15
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.Location = New System.Drawing.Point(628, 63)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabel3.Size = New System.Drawing.Size(64, 17)
        Me.lblLabel3.TabIndex = 14
        Me.lblLabel3.Text = "دخیره در مسیر:"
        Me.lblLabel3.UseCompatibleTextRendering = True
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
        Me.btnStopDownload.Location = New System.Drawing.Point(396, 140)
        Me.btnStopDownload.Name = "btnStopDownload"
        Me.btnStopDownload.Size = New System.Drawing.Size(120, 30)
        Me.btnStopDownload.TabIndex = 20
        Me.btnStopDownload.Text = "Stop Download"
        Me.btnStopDownload.UseVisualStyleBackColor = True
        '
        'btnPauseDownload
        '
        Me.btnPauseDownload.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnPauseDownload.Location = New System.Drawing.Point(270, 140)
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
        Me.lblDownloadingPercent.Location = New System.Drawing.Point(66, 111)
        Me.lblDownloadingPercent.Name = "lblDownloadingPercent"
        Me.lblDownloadingPercent.Size = New System.Drawing.Size(655, 18)
        Me.lblDownloadingPercent.TabIndex = 18
        Me.lblDownloadingPercent.Text = "Downloaded 0 KB of Unknown KB ( 0% )"
        Me.lblDownloadingPercent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtShowSaveToPath2
        '
        Me.txtShowSaveToPath2.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtShowSaveToPath2.Location = New System.Drawing.Point(68, 41)
        Me.txtShowSaveToPath2.Name = "txtShowSaveToPath2"
        Me.txtShowSaveToPath2.ReadOnly = True
        Me.txtShowSaveToPath2.Size = New System.Drawing.Size(560, 22)
        Me.txtShowSaveToPath2.TabIndex = 15
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(629, 39)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabel1.Size = New System.Drawing.Size(64, 17)
        Me.lblLabel1.TabIndex = 14
        Me.lblLabel1.Text = "ذخیره در مسیر:"
        Me.lblLabel1.UseCompatibleTextRendering = True
        '
        'prbDownloadFile
        '
        Me.prbDownloadFile.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.prbDownloadFile.Location = New System.Drawing.Point(66, 74)
        Me.prbDownloadFile.Name = "prbDownloadFile"
        Me.prbDownloadFile.Size = New System.Drawing.Size(655, 25)
        Me.prbDownloadFile.TabIndex = 9
        '
        'pnlSearchFileError
        '
        Me.pnlSearchFileError.Controls.Add(Me.btnCloseWindow)
        Me.pnlSearchFileError.Controls.Add(Me.btnRetry1)
        Me.pnlSearchFileError.Controls.Add(Me.lblPaperFileError)
        Me.pnlSearchFileError.Location = New System.Drawing.Point(0, 365)
        Me.pnlSearchFileError.Name = "pnlSearchFileError"
        Me.pnlSearchFileError.Size = New System.Drawing.Size(786, 200)
        Me.pnlSearchFileError.TabIndex = 12
        Me.pnlSearchFileError.Visible = False
        '
        'btnCloseWindow
        '
        Me.btnCloseWindow.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCloseWindow.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnCloseWindow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCloseWindow.Image = My.Resources.Resources.icon_close2
        Me.btnCloseWindow.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCloseWindow.Location = New System.Drawing.Point(249, 84)
        Me.btnCloseWindow.Name = "btnCloseWindow"
        Me.btnCloseWindow.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnCloseWindow.Size = New System.Drawing.Size(288, 78)
        Me.btnCloseWindow.TabIndex = 15
        Me.btnCloseWindow.Text = "بستن پنجره"
        Me.btnCloseWindow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseWindow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCloseWindow.UseCompatibleTextRendering = True
        Me.btnCloseWindow.UseVisualStyleBackColor = False
        '
        'btnRetry1
        '
        Me.btnRetry1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRetry1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnRetry1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRetry1.Image = My.Resources.Resources.icon_again
        Me.btnRetry1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRetry1.Location = New System.Drawing.Point(249, 84)
        Me.btnRetry1.Name = "btnRetry1"
        Me.btnRetry1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnRetry1.Size = New System.Drawing.Size(288, 78)
        Me.btnRetry1.TabIndex = 14
        Me.btnRetry1.Text = "تلاش دوباره"
        Me.btnRetry1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetry1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRetry1.UseCompatibleTextRendering = True
        Me.btnRetry1.UseVisualStyleBackColor = False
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
        Me.pnlSearchFileLoading.Location = New System.Drawing.Point(0, 365)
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
        Me.lblTitle.Location = New System.Drawing.Point(42, 41)
        Me.lblTitle.MaximumSize = New System.Drawing.Size(690, 0)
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
        Me.txtPaperDetails.Location = New System.Drawing.Point(0, 27)
        Me.txtPaperDetails.Multiline = True
        Me.txtPaperDetails.Name = "txtPaperDetails"
        Me.txtPaperDetails.ReadOnly = True
        Me.txtPaperDetails.Size = New System.Drawing.Size(670, 295)
        Me.txtPaperDetails.TabIndex = 13
        '
        'pnlSearchError
        '
        Me.pnlSearchError.Controls.Add(Me.imgHelpIcon)
        Me.pnlSearchError.Controls.Add(Me.lblHelpSearchLink)
        Me.pnlSearchError.Controls.Add(Me.btnCloseWindow2)
        Me.pnlSearchError.Controls.Add(Me.btnRetry2)
        Me.pnlSearchError.Controls.Add(Me.lblSearchError)
        Me.pnlSearchError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSearchError.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearchError.Name = "pnlSearchError"
        Me.pnlSearchError.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.pnlSearchError.Size = New System.Drawing.Size(784, 562)
        Me.pnlSearchError.TabIndex = 8
        '
        'imgHelpIcon
        '
        Me.imgHelpIcon.Image = CType(resources.GetObject("imgHelpIcon.Image"), System.Drawing.Image)
        Me.imgHelpIcon.Location = New System.Drawing.Point(531, 373)
        Me.imgHelpIcon.Name = "imgHelpIcon"
        Me.imgHelpIcon.Size = New System.Drawing.Size(32, 32)
        Me.imgHelpIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgHelpIcon.TabIndex = 19
        Me.imgHelpIcon.TabStop = False
        '
        'lblHelpSearchLink
        '
        Me.lblHelpSearchLink.ActiveLinkColor = System.Drawing.Color.Green
        Me.lblHelpSearchLink.AutoSize = True
        Me.lblHelpSearchLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHelpSearchLink.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHelpSearchLink.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblHelpSearchLink.LinkColor = System.Drawing.Color.ForestGreen
        Me.lblHelpSearchLink.Location = New System.Drawing.Point(215, 374)
        Me.lblHelpSearchLink.Name = "lblHelpSearchLink"
        Me.lblHelpSearchLink.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblHelpSearchLink.Size = New System.Drawing.Size(231, 19)
        Me.lblHelpSearchLink.TabIndex = 18
        Me.lblHelpSearchLink.TabStop = True
        Me.lblHelpSearchLink.Text = "راهنمایی برای یک جستجوی بهتر و سریع‌تر" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblHelpSearchLink.UseCompatibleTextRendering = True
        Me.lblHelpSearchLink.VisitedLinkColor = System.Drawing.Color.Silver
        '
        'btnCloseWindow2
        '
        Me.btnCloseWindow2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCloseWindow2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnCloseWindow2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCloseWindow2.Image = My.Resources.Resources.icon_close2
        Me.btnCloseWindow2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCloseWindow2.Location = New System.Drawing.Point(249, 439)
        Me.btnCloseWindow2.Name = "btnCloseWindow2"
        Me.btnCloseWindow2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnCloseWindow2.Size = New System.Drawing.Size(288, 78)
        Me.btnCloseWindow2.TabIndex = 16
        Me.btnCloseWindow2.Text = "بستن پنجره"
        Me.btnCloseWindow2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseWindow2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCloseWindow2.UseCompatibleTextRendering = True
        Me.btnCloseWindow2.UseVisualStyleBackColor = False
        '
        'btnRetry2
        '
        Me.btnRetry2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRetry2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnRetry2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRetry2.Image = My.Resources.Resources.icon_again
        Me.btnRetry2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRetry2.Location = New System.Drawing.Point(248, 440)
        Me.btnRetry2.Name = "btnRetry2"
        Me.btnRetry2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnRetry2.Size = New System.Drawing.Size(288, 78)
        Me.btnRetry2.TabIndex = 8
        Me.btnRetry2.Text = "تلاش دوباره"
        Me.btnRetry2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRetry2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRetry2.UseCompatibleTextRendering = True
        Me.btnRetry2.UseVisualStyleBackColor = False
        '
        'lblSearchError
        '
        Me.lblSearchError.ForeColor = System.Drawing.Color.Maroon
        Me.lblSearchError.Location = New System.Drawing.Point(110, 111)
        Me.lblSearchError.Name = "lblSearchError"
        Me.lblSearchError.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblSearchError.Size = New System.Drawing.Size(564, 252)
        Me.lblSearchError.TabIndex = 0
        Me.lblSearchError.Text = "lblSearchError"
        Me.lblSearchError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSearchError.UseCompatibleTextRendering = True
        '
        'bgwFetchDownloadPage
        '
        Me.bgwFetchDownloadPage.WorkerReportsProgress = True
        Me.bgwFetchDownloadPage.WorkerSupportsCancellation = True
        '
        'bgwConnectToMirrors
        '
        Me.bgwConnectToMirrors.WorkerReportsProgress = True
        Me.bgwConnectToMirrors.WorkerSupportsCancellation = True
        '
        'bgwDownloadFile
        '
        Me.bgwDownloadFile.WorkerReportsProgress = True
        Me.bgwDownloadFile.WorkerSupportsCancellation = True
        '
        'pnlSearching
        '
        Me.pnlSearching.Controls.Add(Me.lblSearchLog)
        Me.pnlSearching.Controls.Add(Me.btnStopSearchInput)
        Me.pnlSearching.Controls.Add(Me.lblSearchInput1)
        Me.pnlSearching.Controls.Add(Me.imgLoadingSearch)
        Me.pnlSearching.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSearching.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearching.Name = "pnlSearching"
        Me.pnlSearching.Size = New System.Drawing.Size(784, 562)
        Me.pnlSearching.TabIndex = 10
        '
        'lblSearchLog
        '
        Me.lblSearchLog.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblSearchLog.Location = New System.Drawing.Point(30, 334)
        Me.lblSearchLog.Name = "lblSearchLog"
        Me.lblSearchLog.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblSearchLog.Size = New System.Drawing.Size(722, 31)
        Me.lblSearchLog.TabIndex = 12
        Me.lblSearchLog.Text = "راه اندازی جستجو ..."
        Me.lblSearchLog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSearchLog.UseCompatibleTextRendering = True
        '
        'btnStopSearchInput
        '
        Me.btnStopSearchInput.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnStopSearchInput.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnStopSearchInput.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStopSearchInput.Image = My.Resources.Resources.icon_stop
        Me.btnStopSearchInput.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStopSearchInput.Location = New System.Drawing.Point(248, 440)
        Me.btnStopSearchInput.Name = "btnStopSearchInput"
        Me.btnStopSearchInput.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnStopSearchInput.Size = New System.Drawing.Size(288, 78)
        Me.btnStopSearchInput.TabIndex = 11
        Me.btnStopSearchInput.Text = " توقف جستجو"
        Me.btnStopSearchInput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopSearchInput.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnStopSearchInput.UseCompatibleTextRendering = True
        Me.btnStopSearchInput.UseVisualStyleBackColor = False
        '
        'lblSearchInput1
        '
        Me.lblSearchInput1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblSearchInput1.Location = New System.Drawing.Point(30, 288)
        Me.lblSearchInput1.Name = "lblSearchInput1"
        Me.lblSearchInput1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSearchInput1.Size = New System.Drawing.Size(722, 50)
        Me.lblSearchInput1.TabIndex = 10
        Me.lblSearchInput1.Text = "در حال جستجو"
        Me.lblSearchInput1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSearchInput1.UseCompatibleTextRendering = True
        '
        'imgLoadingSearch
        '
        Me.imgLoadingSearch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.imgLoadingSearch.Image = CType(resources.GetObject("imgLoadingSearch.Image"), System.Drawing.Image)
        Me.imgLoadingSearch.Location = New System.Drawing.Point(328, 159)
        Me.imgLoadingSearch.Name = "imgLoadingSearch"
        Me.imgLoadingSearch.Size = New System.Drawing.Size(128, 128)
        Me.imgLoadingSearch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgLoadingSearch.TabIndex = 9
        Me.imgLoadingSearch.TabStop = False
        '
        'bgwFetchDOIUsingLink
        '
        Me.bgwFetchDOIUsingLink.WorkerSupportsCancellation = True
        '
        'bgwCheckInputSearch
        '
        Me.bgwCheckInputSearch.WorkerReportsProgress = True
        Me.bgwCheckInputSearch.WorkerSupportsCancellation = True
        '
        'bgwFetchMetaDataUsingCrossref
        '
        Me.bgwFetchMetaDataUsingCrossref.WorkerReportsProgress = True
        Me.bgwFetchMetaDataUsingCrossref.WorkerSupportsCancellation = True
        '
        'bgwFetchAbstract
        '
        Me.bgwFetchAbstract.WorkerSupportsCancellation = True
        '
        'PaperSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.pnlSearchSuccess)
        Me.Controls.Add(Me.pnlSearching)
        Me.Controls.Add(Me.pnlSearchError)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "PaperSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Searching ..."
        Me.pnlSearchSuccess.ResumeLayout(False)
        Me.pnlSearchSuccess.PerformLayout()
        Me.pnlShowDownloadButton.ResumeLayout(False)
        Me.pnlShowDownloadButton.PerformLayout()
        CType(Me.imgLoadingDownload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCaptchaLoading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCaptchaCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchFileSuccess.ResumeLayout(False)
        Me.pnlDownloadFileCompleted.ResumeLayout(False)
        Me.pnlDownloadFileCompleted.PerformLayout()
        Me.pnlDownloadingFile.ResumeLayout(False)
        Me.pnlDownloadingFile.PerformLayout()
        Me.pnlSearchFileError.ResumeLayout(False)
        Me.pnlSearchFileLoading.ResumeLayout(False)
        Me.pnlSearchFileLoading.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchError.ResumeLayout(False)
        Me.pnlSearchError.PerformLayout()
        CType(Me.imgHelpIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearching.ResumeLayout(False)
        Me.pnlSearching.PerformLayout()
        CType(Me.imgLoadingSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
