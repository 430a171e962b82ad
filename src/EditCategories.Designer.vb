<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditCategories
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditCategories))
        Me.lsbCategories = New System.Windows.Forms.ListBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblPath = New System.Windows.Forms.Label
        Me.btnSaveChanges = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnNewCategory = New System.Windows.Forms.Button
        Me.btnDeleteCategory = New System.Windows.Forms.Button
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        'lsbCategories
        '
        Me.lsbCategories.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lsbCategories.FormattingEnabled = True
        Me.lsbCategories.ItemHeight = 18
        Me.lsbCategories.Location = New System.Drawing.Point(12, 14)
        Me.lsbCategories.Name = "lsbCategories"
        Me.lsbCategories.Size = New System.Drawing.Size(205, 202)
        Me.lsbCategories.TabIndex = 14
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(230, 25)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblTitle.Size = New System.Drawing.Size(33, 17)
        Me.lblTitle.TabIndex = 15
        Me.lblTitle.Text = ": عنوان"
        Me.lblTitle.UseCompatibleTextRendering = True
        '
        'lblPath
        '
        Me.lblPath.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(228, 65)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblPath.Size = New System.Drawing.Size(51, 17)
        Me.lblPath.TabIndex = 16
        Me.lblPath.Text = ": محل ذخیره"
        Me.lblPath.UseCompatibleTextRendering = True
        '
        'btnSaveChanges
        '
        Me.btnSaveChanges.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSaveChanges.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnSaveChanges.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveChanges.Image = My.Resources.Resources.icon_save
        Me.btnSaveChanges.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSaveChanges.Location = New System.Drawing.Point(406, 220)
        Me.btnSaveChanges.Name = "btnSaveChanges"
        Me.btnSaveChanges.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnSaveChanges.Size = New System.Drawing.Size(351, 42)
        Me.btnSaveChanges.TabIndex = 22
        Me.btnSaveChanges.Text = " ذخیره تغییرات"
        Me.btnSaveChanges.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveChanges.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveChanges.UseCompatibleTextRendering = True
        Me.btnSaveChanges.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnClose.BackColor = System.Drawing.Color.IndianRed
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.Image = My.Resources.Resources.icon_close
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.Location = New System.Drawing.Point(230, 220)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnClose.Size = New System.Drawing.Size(170, 42)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = " بستن"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseCompatibleTextRendering = True
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnNewCategory
        '
        Me.btnNewCategory.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnNewCategory.Image = My.Resources.Resources.icon_new
        Me.btnNewCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNewCategory.Location = New System.Drawing.Point(12, 222)
        Me.btnNewCategory.Name = "btnNewCategory"
        Me.btnNewCategory.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btnNewCategory.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnNewCategory.Size = New System.Drawing.Size(205, 39)
        Me.btnNewCategory.TabIndex = 20
        Me.btnNewCategory.Text = " افزودن دسته جدید"
        Me.btnNewCategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewCategory.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNewCategory.UseVisualStyleBackColor = True
        '
        'btnDeleteCategory
        '
        Me.btnDeleteCategory.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnDeleteCategory.Image = My.Resources.Resources.icon_delete
        Me.btnDeleteCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDeleteCategory.Location = New System.Drawing.Point(557, 110)
        Me.btnDeleteCategory.MinimumSize = New System.Drawing.Size(200, 0)
        Me.btnDeleteCategory.Name = "btnDeleteCategory"
        Me.btnDeleteCategory.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btnDeleteCategory.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnDeleteCategory.Size = New System.Drawing.Size(200, 30)
        Me.btnDeleteCategory.TabIndex = 19
        Me.btnDeleteCategory.Text = " حذف"
        Me.btnDeleteCategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteCategory.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDeleteCategory.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTitle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(308, 25)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(449, 23)
        Me.txtTitle.TabIndex = 23
        '
        'txtPath
        '
        Me.txtPath.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPath.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPath.Location = New System.Drawing.Point(308, 64)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(368, 23)
        Me.txtPath.TabIndex = 24
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(682, 63)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 25)
        Me.btnBrowse.TabIndex = 25
        Me.btnBrowse.Text = "Browse ..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'EditCategories
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 274)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.btnSaveChanges)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnNewCategory)
        Me.Controls.Add(Me.btnDeleteCategory)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lsbCategories)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "EditCategories"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Categories"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsbCategories As System.Windows.Forms.ListBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents btnDeleteCategory As System.Windows.Forms.Button
    Friend WithEvents btnNewCategory As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSaveChanges As System.Windows.Forms.Button
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
