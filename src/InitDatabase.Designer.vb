<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InitDatabase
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
        Me.btnInitDatabase = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnInitDatabase
        '
        Me.btnInitDatabase.Location = New System.Drawing.Point(107, 83)
        Me.btnInitDatabase.Name = "btnInitDatabase"
        Me.btnInitDatabase.Size = New System.Drawing.Size(75, 74)
        Me.btnInitDatabase.TabIndex = 0
        Me.btnInitDatabase.Text = "Initialize" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Database"
        Me.btnInitDatabase.UseVisualStyleBackColor = True
        '
        'InitDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.btnInitDatabase)
        Me.Name = "InitDatabase"
        Me.Text = "InitDatabase"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnInitDatabase As System.Windows.Forms.Button
End Class
