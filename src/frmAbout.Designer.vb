<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Me.lblAboutTitle = New System.Windows.Forms.Label()
        Me.lblAboutAuthor = New System.Windows.Forms.Label()
        Me.cmdAboutClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblAboutTitle
        '
        Me.lblAboutTitle.AutoSize = True
        Me.lblAboutTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblAboutTitle.Location = New System.Drawing.Point(12, 15)
        Me.lblAboutTitle.Name = "lblAboutTitle"
        Me.lblAboutTitle.Size = New System.Drawing.Size(113, 13)
        Me.lblAboutTitle.TabIndex = 0
        Me.lblAboutTitle.Text = "vkontakte.ru Audio"
        '
        'lblAboutAuthor
        '
        Me.lblAboutAuthor.AutoSize = True
        Me.lblAboutAuthor.Location = New System.Drawing.Point(12, 40)
        Me.lblAboutAuthor.Name = "lblAboutAuthor"
        Me.lblAboutAuthor.Size = New System.Drawing.Size(307, 13)
        Me.lblAboutAuthor.TabIndex = 1
        Me.lblAboutAuthor.Text = "vkontakte.ru Audio © 2008 by sample_dev WMZ: Z000000000000"
        '
        'cmdAboutClose
        '
        Me.cmdAboutClose.Location = New System.Drawing.Point(126, 70)
        Me.cmdAboutClose.Name = "cmdAboutClose"
        Me.cmdAboutClose.Size = New System.Drawing.Size(84, 24)
        Me.cmdAboutClose.TabIndex = 2
        Me.cmdAboutClose.Text = "OK"
        Me.cmdAboutClose.UseVisualStyleBackColor = True
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(336, 108)
        Me.Controls.Add(Me.cmdAboutClose)
        Me.Controls.Add(Me.lblAboutAuthor)
        Me.Controls.Add(Me.lblAboutTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "О программе"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAboutTitle As System.Windows.Forms.Label
    Friend WithEvents lblAboutAuthor As System.Windows.Forms.Label
    Friend WithEvents cmdAboutClose As System.Windows.Forms.Button
End Class
