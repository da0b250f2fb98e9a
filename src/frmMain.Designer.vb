<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.picHeader = New System.Windows.Forms.PictureBox
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.PanMain = New System.Windows.Forms.Panel
        Me.PanWindow = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdDown = New System.Windows.Forms.Button
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdListAdvance = New System.Windows.Forms.Button
        Me.listMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLoad = New System.Windows.Forms.ToolStripMenuItem
        Me.lblCur = New System.Windows.Forms.Label
        Me.dbar = New System.Windows.Forms.ProgressBar
        Me.cmdStopDownload = New System.Windows.Forms.Button
        Me.cmdStartDownload = New System.Windows.Forms.Button
        Me.cmdClear = New System.Windows.Forms.Button
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.listDown = New System.Windows.Forms.ListBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.lblShow = New System.Windows.Forms.Label
        Me.cmdStop = New System.Windows.Forms.Button
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.listSearch = New System.Windows.Forms.ListBox
        Me.panLogin = New System.Windows.Forms.Panel
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.cmdEnter = New System.Windows.Forms.Button
        Me.chkSave = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblHeader = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.fbDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.tray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.contMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ПоказатьСкрытьToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ЗагрузкиToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.contMnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.contMnuLoad = New System.Windows.Forms.ToolStripMenuItem
        Me.contMnuSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.contMnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ВыходToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.lblSettings = New System.Windows.Forms.Label
        Me.lblAbout = New System.Windows.Forms.Label
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanMain.SuspendLayout()
        Me.PanWindow.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.listMenu.SuspendLayout()
        Me.panLogin.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'picHeader
        '
        Me.picHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.picHeader.Image = CType(resources.GetObject("picHeader.Image"), System.Drawing.Image)
        Me.picHeader.Location = New System.Drawing.Point(0, 0)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(463, 66)
        Me.picHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picHeader.TabIndex = 0
        Me.picHeader.TabStop = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape2, Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(463, 566)
        Me.ShapeContainer1.TabIndex = 1
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape2
        '
        Me.LineShape2.BorderColor = System.Drawing.Color.Gainsboro
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 435
        Me.LineShape2.X2 = 435
        Me.LineShape2.Y1 = 61
        Me.LineShape2.Y2 = 550
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.Gainsboro
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 24
        Me.LineShape1.X2 = 24
        Me.LineShape1.Y1 = 60
        Me.LineShape1.Y2 = 550
        '
        'PanMain
        '
        Me.PanMain.BackColor = System.Drawing.Color.White
        Me.PanMain.Controls.Add(Me.PanWindow)
        Me.PanMain.Controls.Add(Me.panLogin)
        Me.PanMain.Location = New System.Drawing.Point(25, 67)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(410, 466)
        Me.PanMain.TabIndex = 2
        '
        'PanWindow
        '
        Me.PanWindow.Controls.Add(Me.GroupBox2)
        Me.PanWindow.Controls.Add(Me.GroupBox1)
        Me.PanWindow.Controls.Add(Me.cmdAdd)
        Me.PanWindow.Controls.Add(Me.lblShow)
        Me.PanWindow.Controls.Add(Me.cmdStop)
        Me.PanWindow.Controls.Add(Me.cmdSearch)
        Me.PanWindow.Controls.Add(Me.txtSearch)
        Me.PanWindow.Controls.Add(Me.listSearch)
        Me.PanWindow.Location = New System.Drawing.Point(0, 0)
        Me.PanWindow.Name = "PanWindow"
        Me.PanWindow.Size = New System.Drawing.Size(410, 466)
        Me.PanWindow.TabIndex = 5
        Me.PanWindow.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdBrowse)
        Me.GroupBox2.Controls.Add(Me.txtPath)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 412)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(385, 45)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Сохранять файлы в: "
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdBrowse.FlatAppearance.BorderSize = 0
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(310, 17)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(69, 20)
        Me.cmdBrowse.TabIndex = 12
        Me.cmdBrowse.Text = "Обзор..."
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'txtPath
        '
        Me.txtPath.BackColor = System.Drawing.Color.White
        Me.txtPath.Enabled = False
        Me.txtPath.Location = New System.Drawing.Point(8, 18)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(296, 20)
        Me.txtPath.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdDown)
        Me.GroupBox1.Controls.Add(Me.cmdUp)
        Me.GroupBox1.Controls.Add(Me.cmdListAdvance)
        Me.GroupBox1.Controls.Add(Me.lblCur)
        Me.GroupBox1.Controls.Add(Me.dbar)
        Me.GroupBox1.Controls.Add(Me.cmdStopDownload)
        Me.GroupBox1.Controls.Add(Me.cmdStartDownload)
        Me.GroupBox1.Controls.Add(Me.cmdClear)
        Me.GroupBox1.Controls.Add(Me.cmdRemove)
        Me.GroupBox1.Controls.Add(Me.listDown)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 203)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 205)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Очередь закачек"
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDown.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(352, 78)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(24, 61)
        Me.cmdDown.TabIndex = 19
        Me.cmdDown.UseVisualStyleBackColor = False
        '
        'cmdUp
        '
        Me.cmdUp.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdUp.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdUp.FlatAppearance.BorderSize = 0
        Me.cmdUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUp.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.Location = New System.Drawing.Point(352, 18)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(24, 60)
        Me.cmdUp.TabIndex = 18
        Me.cmdUp.UseVisualStyleBackColor = False
        '
        'cmdListAdvance
        '
        Me.cmdListAdvance.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdListAdvance.ContextMenuStrip = Me.listMenu
        Me.cmdListAdvance.FlatAppearance.BorderSize = 0
        Me.cmdListAdvance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdListAdvance.ForeColor = System.Drawing.Color.White
        Me.cmdListAdvance.Location = New System.Drawing.Point(270, 166)
        Me.cmdListAdvance.Name = "cmdListAdvance"
        Me.cmdListAdvance.Size = New System.Drawing.Size(105, 20)
        Me.cmdListAdvance.TabIndex = 17
        Me.cmdListAdvance.Text = "Дополнительно"
        Me.cmdListAdvance.UseVisualStyleBackColor = False
        '
        'listMenu
        '
        Me.listMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSave, Me.mnuLoad})
        Me.listMenu.Name = "listMenu"
        Me.listMenu.Size = New System.Drawing.Size(144, 48)
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(143, 22)
        Me.mnuSave.Text = "Сохранить..."
        '
        'mnuLoad
        '
        Me.mnuLoad.Name = "mnuLoad"
        Me.mnuLoad.Size = New System.Drawing.Size(143, 22)
        Me.mnuLoad.Text = "Загрузить..."
        '
        'lblCur
        '
        Me.lblCur.AutoSize = True
        Me.lblCur.Location = New System.Drawing.Point(10, 184)
        Me.lblCur.Name = "lblCur"
        Me.lblCur.Size = New System.Drawing.Size(126, 13)
        Me.lblCur.TabIndex = 16
        Me.lblCur.Text = "Нет активных загрузок"
        '
        'dbar
        '
        Me.dbar.Location = New System.Drawing.Point(9, 171)
        Me.dbar.Name = "dbar"
        Me.dbar.Size = New System.Drawing.Size(250, 10)
        Me.dbar.TabIndex = 15
        '
        'cmdStopDownload
        '
        Me.cmdStopDownload.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdStopDownload.FlatAppearance.BorderSize = 0
        Me.cmdStopDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStopDownload.ForeColor = System.Drawing.Color.White
        Me.cmdStopDownload.Location = New System.Drawing.Point(69, 145)
        Me.cmdStopDownload.Name = "cmdStopDownload"
        Me.cmdStopDownload.Size = New System.Drawing.Size(83, 20)
        Me.cmdStopDownload.TabIndex = 14
        Me.cmdStopDownload.Text = "Остановить"
        Me.cmdStopDownload.UseVisualStyleBackColor = False
        '
        'cmdStartDownload
        '
        Me.cmdStartDownload.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdStartDownload.FlatAppearance.BorderSize = 0
        Me.cmdStartDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStartDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdStartDownload.ForeColor = System.Drawing.Color.White
        Me.cmdStartDownload.Location = New System.Drawing.Point(9, 145)
        Me.cmdStartDownload.Name = "cmdStartDownload"
        Me.cmdStartDownload.Size = New System.Drawing.Size(59, 20)
        Me.cmdStartDownload.TabIndex = 13
        Me.cmdStartDownload.Text = "Начать"
        Me.cmdStartDownload.UseVisualStyleBackColor = False
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.FlatAppearance.BorderSize = 0
        Me.cmdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClear.ForeColor = System.Drawing.Color.White
        Me.cmdClear.Location = New System.Drawing.Point(270, 145)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(105, 20)
        Me.cmdClear.TabIndex = 12
        Me.cmdClear.Text = "Очистить список"
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'cmdRemove
        '
        Me.cmdRemove.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdRemove.FlatAppearance.BorderSize = 0
        Me.cmdRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRemove.ForeColor = System.Drawing.Color.White
        Me.cmdRemove.Location = New System.Drawing.Point(158, 145)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(111, 20)
        Me.cmdRemove.TabIndex = 11
        Me.cmdRemove.Text = "Убрать из очереди"
        Me.cmdRemove.UseVisualStyleBackColor = False
        '
        'listDown
        '
        Me.listDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.listDown.FormattingEnabled = True
        Me.listDown.Location = New System.Drawing.Point(9, 18)
        Me.listDown.Name = "listDown"
        Me.listDown.Size = New System.Drawing.Size(343, 121)
        Me.listDown.TabIndex = 0
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdAdd.FlatAppearance.BorderSize = 0
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.ForeColor = System.Drawing.Color.White
        Me.cmdAdd.Location = New System.Drawing.Point(243, 178)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(154, 20)
        Me.cmdAdd.TabIndex = 9
        Me.cmdAdd.Text = "Добавить в очередь"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'lblShow
        '
        Me.lblShow.AutoSize = True
        Me.lblShow.Location = New System.Drawing.Point(9, 178)
        Me.lblShow.Name = "lblShow"
        Me.lblShow.Size = New System.Drawing.Size(39, 13)
        Me.lblShow.TabIndex = 8
        Me.lblShow.Text = "Label4"
        '
        'cmdStop
        '
        Me.cmdStop.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdStop.FlatAppearance.BorderSize = 0
        Me.cmdStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStop.ForeColor = System.Drawing.Color.White
        Me.cmdStop.Location = New System.Drawing.Point(322, 4)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(75, 20)
        Me.cmdStop.TabIndex = 7
        Me.cmdStop.Text = "Остановить"
        Me.cmdStop.UseVisualStyleBackColor = False
        '
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdSearch.FlatAppearance.BorderSize = 0
        Me.cmdSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.Color.White
        Me.cmdSearch.Location = New System.Drawing.Point(243, 4)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(75, 20)
        Me.cmdSearch.TabIndex = 6
        Me.cmdSearch.Text = "Искать"
        Me.cmdSearch.UseVisualStyleBackColor = False
        '
        'txtSearch
        '
        Me.txtSearch.BackColor = System.Drawing.Color.White
        Me.txtSearch.Location = New System.Drawing.Point(9, 5)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(229, 20)
        Me.txtSearch.TabIndex = 5
        '
        'listSearch
        '
        Me.listSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.listSearch.FormattingEnabled = True
        Me.listSearch.Location = New System.Drawing.Point(9, 27)
        Me.listSearch.Name = "listSearch"
        Me.listSearch.Size = New System.Drawing.Size(388, 147)
        Me.listSearch.TabIndex = 5
        '
        'panLogin
        '
        Me.panLogin.BackColor = System.Drawing.Color.White
        Me.panLogin.Controls.Add(Me.txtPass)
        Me.panLogin.Controls.Add(Me.cmdEnter)
        Me.panLogin.Controls.Add(Me.chkSave)
        Me.panLogin.Controls.Add(Me.Label3)
        Me.panLogin.Controls.Add(Me.txtEmail)
        Me.panLogin.Controls.Add(Me.Label2)
        Me.panLogin.Location = New System.Drawing.Point(0, 0)
        Me.panLogin.Name = "panLogin"
        Me.panLogin.Size = New System.Drawing.Size(410, 220)
        Me.panLogin.TabIndex = 3
        '
        'txtPass
        '
        Me.txtPass.BackColor = System.Drawing.Color.White
        Me.txtPass.Location = New System.Drawing.Point(136, 85)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPass.Size = New System.Drawing.Size(128, 20)
        Me.txtPass.TabIndex = 2
        '
        'cmdEnter
        '
        Me.cmdEnter.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdEnter.FlatAppearance.BorderSize = 0
        Me.cmdEnter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEnter.ForeColor = System.Drawing.Color.White
        Me.cmdEnter.Location = New System.Drawing.Point(135, 151)
        Me.cmdEnter.Name = "cmdEnter"
        Me.cmdEnter.Size = New System.Drawing.Size(129, 20)
        Me.cmdEnter.TabIndex = 4
        Me.cmdEnter.Text = "Вход"
        Me.cmdEnter.UseVisualStyleBackColor = False
        '
        'chkSave
        '
        Me.chkSave.AutoSize = True
        Me.chkSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chkSave.ForeColor = System.Drawing.Color.Gray
        Me.chkSave.Location = New System.Drawing.Point(139, 115)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.Size = New System.Drawing.Size(122, 17)
        Me.chkSave.TabIndex = 3
        Me.chkSave.Text = "Сохранить Email"
        Me.chkSave.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(133, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Пароль:"
        '
        'txtEmail
        '
        Me.txtEmail.BackColor = System.Drawing.Color.White
        Me.txtEmail.Location = New System.Drawing.Point(136, 43)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(128, 20)
        Me.txtEmail.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(133, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Email:"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(31, 48)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(61, 13)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "lblHeader"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(23, 531)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(414, 23)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(26, 536)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(307, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "vkontakte.ru Audio © 2008 by sample_dev WMZ: Z000000000000"
        '
        'tray
        '
        Me.tray.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.tray.ContextMenuStrip = Me.contMenu
        Me.tray.Icon = CType(resources.GetObject("tray.Icon"), System.Drawing.Icon)
        Me.tray.Text = "vkontakte.ru Audio"
        Me.tray.Visible = True
        '
        'contMenu
        '
        Me.contMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ПоказатьСкрытьToolStripMenuItem, Me.ЗагрузкиToolStripMenuItem, Me.contMnuSettings, Me.contMnuAbout, Me.ToolStripSeparator1, Me.ВыходToolStripMenuItem})
        Me.contMenu.Name = "contMenu"
        Me.contMenu.Size = New System.Drawing.Size(176, 120)
        '
        'ПоказатьСкрытьToolStripMenuItem
        '
        Me.ПоказатьСкрытьToolStripMenuItem.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ПоказатьСкрытьToolStripMenuItem.Name = "ПоказатьСкрытьToolStripMenuItem"
        Me.ПоказатьСкрытьToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ПоказатьСкрытьToolStripMenuItem.Text = "Показать / скрыть"
        '
        'ЗагрузкиToolStripMenuItem
        '
        Me.ЗагрузкиToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.contMnuSave, Me.contMnuLoad})
        Me.ЗагрузкиToolStripMenuItem.Name = "ЗагрузкиToolStripMenuItem"
        Me.ЗагрузкиToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ЗагрузкиToolStripMenuItem.Text = "Загрузки"
        '
        'contMnuSave
        '
        Me.contMnuSave.Enabled = False
        Me.contMnuSave.Name = "contMnuSave"
        Me.contMnuSave.Size = New System.Drawing.Size(140, 22)
        Me.contMnuSave.Text = "Сохранить.."
        '
        'contMnuLoad
        '
        Me.contMnuLoad.Enabled = False
        Me.contMnuLoad.Name = "contMnuLoad"
        Me.contMnuLoad.Size = New System.Drawing.Size(140, 22)
        Me.contMnuLoad.Text = "Загрузить..."
        '
        'contMnuSettings
        '
        Me.contMnuSettings.Name = "contMnuSettings"
        Me.contMnuSettings.Size = New System.Drawing.Size(175, 22)
        Me.contMnuSettings.Text = "Настройки..."
        '
        'contMnuAbout
        '
        Me.contMnuAbout.Name = "contMnuAbout"
        Me.contMnuAbout.Size = New System.Drawing.Size(175, 22)
        Me.contMnuAbout.Text = "О программе"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(172, 6)
        '
        'ВыходToolStripMenuItem
        '
        Me.ВыходToolStripMenuItem.Name = "ВыходToolStripMenuItem"
        Me.ВыходToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ВыходToolStripMenuItem.Text = "Выход"
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "vka"
        Me.dlgSave.FileName = "default.vka"
        Me.dlgSave.Filter = "VKAudio files | *.vka"
        '
        'dlgOpen
        '
        Me.dlgOpen.DefaultExt = "vka"
        Me.dlgOpen.FileName = "*.vka"
        Me.dlgOpen.Filter = "VKAudio files | *.vka"
        '
        'lblSettings
        '
        Me.lblSettings.AutoSize = True
        Me.lblSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.lblSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblSettings.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblSettings.Location = New System.Drawing.Point(361, 48)
        Me.lblSettings.Name = "lblSettings"
        Me.lblSettings.Size = New System.Drawing.Size(71, 13)
        Me.lblSettings.TabIndex = 5
        Me.lblSettings.Text = "Настройки"
        '
        'lblAbout
        '
        Me.lblAbout.AutoSize = True
        Me.lblAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblAbout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblAbout.Location = New System.Drawing.Point(351, 536)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(84, 13)
        Me.lblAbout.TabIndex = 6
        Me.lblAbout.Text = "О программе..."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(463, 566)
        Me.Controls.Add(Me.lblAbout)
        Me.Controls.Add(Me.lblSettings)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.PanMain)
        Me.Controls.Add(Me.picHeader)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "vkontakte.ru Audio"
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanMain.ResumeLayout(False)
        Me.PanWindow.ResumeLayout(False)
        Me.PanWindow.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.listMenu.ResumeLayout(False)
        Me.panLogin.ResumeLayout(False)
        Me.panLogin.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picHeader As System.Windows.Forms.PictureBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panLogin As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdEnter As System.Windows.Forms.Button
    Friend WithEvents chkSave As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents PanWindow As System.Windows.Forms.Panel
    Friend WithEvents listSearch As System.Windows.Forms.ListBox
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents lblShow As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdStopDownload As System.Windows.Forms.Button
    Friend WithEvents cmdStartDownload As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents listDown As System.Windows.Forms.ListBox
    Friend WithEvents lblCur As System.Windows.Forms.Label
    Friend WithEvents dbar As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents fbDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tray As System.Windows.Forms.NotifyIcon
    Friend WithEvents contMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ПоказатьСкрытьToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ВыходToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdListAdvance As System.Windows.Forms.Button
    Friend WithEvents listMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ЗагрузкиToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contMnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contMnuLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents lblSettings As System.Windows.Forms.Label
    Friend WithEvents contMnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contMnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblAbout As System.Windows.Forms.Label

End Class
