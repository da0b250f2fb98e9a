<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.cmdSetSave = New System.Windows.Forms.Button()
        Me.cmdSetCancel = New System.Windows.Forms.Button()
        Me.chbDuplicate = New System.Windows.Forms.CheckBox()
        Me.chbInclude = New System.Windows.Forms.CheckBox()
        Me.chbPopup = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cmdSetSave
        '
        Me.cmdSetSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdSetSave.Location = New System.Drawing.Point(26, 107)
        Me.cmdSetSave.Name = "cmdSetSave"
        Me.cmdSetSave.Size = New System.Drawing.Size(84, 24)
        Me.cmdSetSave.TabIndex = 0
        Me.cmdSetSave.Text = "Сохранить"
        Me.cmdSetSave.UseVisualStyleBackColor = True
        '
        'cmdSetCancel
        '
        Me.cmdSetCancel.Location = New System.Drawing.Point(116, 107)
        Me.cmdSetCancel.Name = "cmdSetCancel"
        Me.cmdSetCancel.Size = New System.Drawing.Size(98, 23)
        Me.cmdSetCancel.TabIndex = 1
        Me.cmdSetCancel.Text = "Отмена"
        Me.cmdSetCancel.UseVisualStyleBackColor = True
        '
        'chbDuplicate
        '
        Me.chbDuplicate.AutoSize = True
        Me.chbDuplicate.Location = New System.Drawing.Point(12, 20)
        Me.chbDuplicate.Name = "chbDuplicate"
        Me.chbDuplicate.Size = New System.Drawing.Size(198, 17)
        Me.chbDuplicate.TabIndex = 2
        Me.chbDuplicate.Text = "Исключить одинаковые названия"
        Me.chbDuplicate.UseVisualStyleBackColor = True
        '
        'chbInclude
        '
        Me.chbInclude.AutoSize = True
        Me.chbInclude.Location = New System.Drawing.Point(12, 43)
        Me.chbInclude.Name = "chbInclude"
        Me.chbInclude.Size = New System.Drawing.Size(212, 17)
        Me.chbInclude.TabIndex = 3
        Me.chbInclude.Text = "Точный поиск (меньше результатов)"
        Me.chbInclude.UseVisualStyleBackColor = True
        '
        'chbPopup
        '
        Me.chbPopup.AutoSize = True
        Me.chbPopup.Location = New System.Drawing.Point(12, 66)
        Me.chbPopup.Name = "chbPopup"
        Me.chbPopup.Size = New System.Drawing.Size(185, 17)
        Me.chbPopup.TabIndex = 4
        Me.chbPopup.Text = "Выключить pop-up оповещения"
        Me.chbPopup.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(238, 151)
        Me.Controls.Add(Me.chbPopup)
        Me.Controls.Add(Me.chbInclude)
        Me.Controls.Add(Me.chbDuplicate)
        Me.Controls.Add(Me.cmdSetCancel)
        Me.Controls.Add(Me.cmdSetSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Настройки"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSetSave As System.Windows.Forms.Button
    Friend WithEvents cmdSetCancel As System.Windows.Forms.Button
    Friend WithEvents chbDuplicate As System.Windows.Forms.CheckBox
    Friend WithEvents chbInclude As System.Windows.Forms.CheckBox
    Friend WithEvents chbPopup As System.Windows.Forms.CheckBox
End Class
