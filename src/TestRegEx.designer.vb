<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestRegEx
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
        Me.txtOriginalString = New System.Windows.Forms.TextBox()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.txtRegEx = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtOriginalString
        '
        Me.txtOriginalString.Location = New System.Drawing.Point(31, 162)
        Me.txtOriginalString.Multiline = True
        Me.txtOriginalString.Name = "txtOriginalString"
        Me.txtOriginalString.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOriginalString.Size = New System.Drawing.Size(698, 266)
        Me.txtOriginalString.TabIndex = 15
        Me.txtOriginalString.Text = "txtOriginalString"
        '
        'txtResult
        '
        Me.txtResult.Location = New System.Drawing.Point(31, 458)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResult.Size = New System.Drawing.Size(698, 86)
        Me.txtResult.TabIndex = 16
        Me.txtResult.Text = "txtResult"
        '
        'txtRegEx
        '
        Me.txtRegEx.Location = New System.Drawing.Point(31, 29)
        Me.txtRegEx.Multiline = True
        Me.txtRegEx.Name = "txtRegEx"
        Me.txtRegEx.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRegEx.Size = New System.Drawing.Size(698, 106)
        Me.txtRegEx.TabIndex = 17
        Me.txtRegEx.Text = "txtRegEx"
        '
        'TestRegEx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(757, 606)
        Me.Controls.Add(Me.txtRegEx)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.txtOriginalString)
        Me.Name = "TestRegEx"
        Me.Text = "TestRegEx"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtOriginalString As System.Windows.Forms.TextBox
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents txtRegEx As System.Windows.Forms.TextBox
End Class
