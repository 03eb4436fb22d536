#Region "Imports"

Imports System
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

#End Region

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.ContextMenuOpen = New System.Windows.Forms.MenuItem()
        Me.ContextMenuExit = New System.Windows.Forms.MenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelSource = New System.Windows.Forms.Label()
        Me.MenuShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuShowLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLogFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLogFileShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLogFileDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionFileShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionFileDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuErrorFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuErrorFileShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuErrorFileDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFileExec = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFilePattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFileEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFileDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuFilePatternUpper = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFilePatternLower = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LogLabel = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ButtonRefferLog = New System.Windows.Forms.Button()
        Me.TextLogFile = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.LabelUserName = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelHostName = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupHost = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupPattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupPatternBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupPatternRecover = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupLogTimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupExecDisp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupExecDispYes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupExecDispNo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupLogFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupLogFileOverWrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupLogFileAppend = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuError = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuErrorNotify = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuErrorSkip = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupOptionYes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSetupOptionNo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelpHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextMinute = New System.Windows.Forms.TextBox()
        Me.TextHour = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanelSource = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.SunLabel = New System.Windows.Forms.Label()
        Me.SatLabel = New System.Windows.Forms.Label()
        Me.FriLabel = New System.Windows.Forms.Label()
        Me.ThuLabel = New System.Windows.Forms.Label()
        Me.WedLabel = New System.Windows.Forms.Label()
        Me.TueLabel = New System.Windows.Forms.Label()
        Me.MonLabel = New System.Windows.Forms.Label()
        Me.EveryDayLabel = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextAuto = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextTarget = New System.Windows.Forms.TextBox()
        Me.LabelTarget = New System.Windows.Forms.Label()
        Me.TextSource = New System.Windows.Forms.TextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.MakeButton = New System.Windows.Forms.ToolStripButton()
        Me.EditButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpperButton = New System.Windows.Forms.ToolStripButton()
        Me.LowerButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExecButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelSource.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.ContextMenu1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ContextMenuOpen, Me.ContextMenuExit})
        '
        'ContextMenuOpen
        '
        Me.ContextMenuOpen.Index = 0
        Me.ContextMenuOpen.Text = "ホーム画面を開く"
        '
        'ContextMenuExit
        '
        Me.ContextMenuExit.Index = 1
        Me.ContextMenuExit.Text = "FolderDaemonを終了"
        '
        'LabelSource
        '
        Me.LabelSource.AutoSize = True
        Me.LabelSource.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSource.Location = New System.Drawing.Point(4, 34)
        Me.LabelSource.Name = "LabelSource"
        Me.LabelSource.Size = New System.Drawing.Size(85, 15)
        Me.LabelSource.TabIndex = 0
        Me.LabelSource.Text = "バックアップ元"
        '
        'MenuShow
        '
        Me.MenuShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuShowLog, Me.MenuLogFile, Me.MenuOptionFile, Me.MenuErrorFile})
        Me.MenuShow.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuShow.Name = "MenuShow"
        Me.MenuShow.Size = New System.Drawing.Size(52, 20)
        Me.MenuShow.Text = "表示"
        '
        'MenuShowLog
        '
        Me.MenuShowLog.Name = "MenuShowLog"
        Me.MenuShowLog.Size = New System.Drawing.Size(169, 22)
        Me.MenuShowLog.Text = "ログデータ表示"
        '
        'MenuLogFile
        '
        Me.MenuLogFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLogFileShow, Me.MenuLogFileDelete})
        Me.MenuLogFile.Name = "MenuLogFile"
        Me.MenuLogFile.Size = New System.Drawing.Size(169, 22)
        Me.MenuLogFile.Text = "ログファイル"
        '
        'MenuLogFileShow
        '
        Me.MenuLogFileShow.Name = "MenuLogFileShow"
        Me.MenuLogFileShow.Size = New System.Drawing.Size(108, 22)
        Me.MenuLogFileShow.Text = "表示"
        '
        'MenuLogFileDelete
        '
        Me.MenuLogFileDelete.Name = "MenuLogFileDelete"
        Me.MenuLogFileDelete.Size = New System.Drawing.Size(108, 22)
        Me.MenuLogFileDelete.Text = "消去"
        '
        'MenuOptionFile
        '
        Me.MenuOptionFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuOptionFileShow, Me.MenuOptionFileDelete})
        Me.MenuOptionFile.Name = "MenuOptionFile"
        Me.MenuOptionFile.Size = New System.Drawing.Size(169, 22)
        Me.MenuOptionFile.Text = "スキップログ"
        '
        'MenuOptionFileShow
        '
        Me.MenuOptionFileShow.Name = "MenuOptionFileShow"
        Me.MenuOptionFileShow.Size = New System.Drawing.Size(108, 22)
        Me.MenuOptionFileShow.Text = "表示"
        '
        'MenuOptionFileDelete
        '
        Me.MenuOptionFileDelete.Name = "MenuOptionFileDelete"
        Me.MenuOptionFileDelete.Size = New System.Drawing.Size(108, 22)
        Me.MenuOptionFileDelete.Text = "消去"
        '
        'MenuErrorFile
        '
        Me.MenuErrorFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuErrorFileShow, Me.MenuErrorFileDelete})
        Me.MenuErrorFile.Name = "MenuErrorFile"
        Me.MenuErrorFile.Size = New System.Drawing.Size(169, 22)
        Me.MenuErrorFile.Text = "エラーログ"
        '
        'MenuErrorFileShow
        '
        Me.MenuErrorFileShow.Name = "MenuErrorFileShow"
        Me.MenuErrorFileShow.Size = New System.Drawing.Size(152, 22)
        Me.MenuErrorFileShow.Text = "表示"
        '
        'MenuErrorFileDelete
        '
        Me.MenuErrorFileDelete.Name = "MenuErrorFileDelete"
        Me.MenuErrorFileDelete.Size = New System.Drawing.Size(152, 22)
        Me.MenuErrorFileDelete.Text = "消去"
        '
        'MenuFileExit
        '
        Me.MenuFileExit.Name = "MenuFileExit"
        Me.MenuFileExit.Size = New System.Drawing.Size(157, 22)
        Me.MenuFileExit.Text = "終了"
        '
        'MenuFileExec
        '
        Me.MenuFileExec.Name = "MenuFileExec"
        Me.MenuFileExec.Size = New System.Drawing.Size(157, 22)
        Me.MenuFileExec.Text = "パターン実行"
        '
        'MenuFilePattern
        '
        Me.MenuFilePattern.Name = "MenuFilePattern"
        Me.MenuFilePattern.Size = New System.Drawing.Size(157, 22)
        Me.MenuFilePattern.Text = "パターン作製"
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFilePattern, Me.MenuFileEdit, Me.MenuFileDelete, Me.ToolStripSeparator2, Me.MenuFilePatternUpper, Me.MenuFilePatternLower, Me.ToolStripSeparator5, Me.MenuFileExec, Me.ToolStripSeparator1, Me.MenuFileExit})
        Me.MenuFile.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(65, 20)
        Me.MenuFile.Text = "ファイル"
        '
        'MenuFileEdit
        '
        Me.MenuFileEdit.Name = "MenuFileEdit"
        Me.MenuFileEdit.Size = New System.Drawing.Size(157, 22)
        Me.MenuFileEdit.Text = "パターン修正"
        '
        'MenuFileDelete
        '
        Me.MenuFileDelete.Name = "MenuFileDelete"
        Me.MenuFileDelete.Size = New System.Drawing.Size(157, 22)
        Me.MenuFileDelete.Text = "パターン削除"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(154, 6)
        '
        'MenuFilePatternUpper
        '
        Me.MenuFilePatternUpper.Name = "MenuFilePatternUpper"
        Me.MenuFilePatternUpper.Size = New System.Drawing.Size(157, 22)
        Me.MenuFilePatternUpper.Text = "上へ移動"
        '
        'MenuFilePatternLower
        '
        Me.MenuFilePatternLower.Name = "MenuFilePatternLower"
        Me.MenuFilePatternLower.Size = New System.Drawing.Size(157, 22)
        Me.MenuFilePatternLower.Text = "下へ移動"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(154, 6)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(154, 6)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LogLabel)
        Me.Panel2.Controls.Add(Me.CheckBox2)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.ButtonRefferLog)
        Me.Panel2.Controls.Add(Me.TextLogFile)
        Me.Panel2.Location = New System.Drawing.Point(223, 244)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(586, 74)
        Me.Panel2.TabIndex = 17
        '
        'LogLabel
        '
        Me.LogLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogLabel.Location = New System.Drawing.Point(2, 7)
        Me.LogLabel.Name = "LogLabel"
        Me.LogLabel.Size = New System.Drawing.Size(99, 18)
        Me.LogLabel.TabIndex = 11
        Me.LogLabel.Text = "ログ保存しない"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(218, 43)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(246, 19)
        Me.CheckBox2.TabIndex = 10
        Me.CheckBox2.Text = "バックアップ終了時のログを表示しない"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(2, 43)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(191, 19)
        Me.CheckBox1.TabIndex = 9
        Me.CheckBox1.Text = "複写/更新ファイルのみ表示"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ButtonRefferLog
        '
        Me.ButtonRefferLog.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonRefferLog.Location = New System.Drawing.Point(526, 0)
        Me.ButtonRefferLog.Name = "ButtonRefferLog"
        Me.ButtonRefferLog.Size = New System.Drawing.Size(60, 29)
        Me.ButtonRefferLog.TabIndex = 1
        Me.ButtonRefferLog.Text = "参 照"
        Me.ButtonRefferLog.UseVisualStyleBackColor = True
        '
        'TextLogFile
        '
        Me.TextLogFile.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextLogFile.Location = New System.Drawing.Point(107, 4)
        Me.TextLogFile.Name = "TextLogFile"
        Me.TextLogFile.Size = New System.Drawing.Size(413, 22)
        Me.TextLogFile.TabIndex = 7
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.LabelUserName)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Controls.Add(Me.LabelHostName)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Location = New System.Drawing.Point(6, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(576, 28)
        Me.Panel5.TabIndex = 11
        '
        'LabelUserName
        '
        Me.LabelUserName.BackColor = System.Drawing.SystemColors.Control
        Me.LabelUserName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelUserName.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.LabelUserName.Location = New System.Drawing.Point(349, 3)
        Me.LabelUserName.Name = "LabelUserName"
        Me.LabelUserName.Size = New System.Drawing.Size(219, 22)
        Me.LabelUserName.TabIndex = 13
        Me.LabelUserName.Text = "UserName"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(281, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 15)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "ユーザ名"
        '
        'LabelHostName
        '
        Me.LabelHostName.BackColor = System.Drawing.SystemColors.Control
        Me.LabelHostName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelHostName.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.LabelHostName.Location = New System.Drawing.Point(86, 3)
        Me.LabelHostName.Name = "LabelHostName"
        Me.LabelHostName.Size = New System.Drawing.Size(188, 22)
        Me.LabelHostName.TabIndex = 12
        Me.LabelHostName.Text = "HostName"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 15)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "FTPホスト名"
        '
        'VScrollBar1
        '
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Location = New System.Drawing.Point(180, 3)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(23, 212)
        Me.VScrollBar1.TabIndex = 16
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(0, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(180, 212)
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuShow, Me.MenuSetup, Me.MenuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(822, 24)
        Me.MenuStrip1.TabIndex = 14
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuSetup
        '
        Me.MenuSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSetupHost, Me.MenuSetupPattern, Me.MenuSetupLogTimer, Me.MenuSetupExecDisp, Me.MenuSetupLogFile, Me.MenuError, Me.MenuSetupOption})
        Me.MenuSetup.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuSetup.Name = "MenuSetup"
        Me.MenuSetup.Size = New System.Drawing.Size(52, 20)
        Me.MenuSetup.Text = "設定"
        '
        'MenuSetupHost
        '
        Me.MenuSetupHost.Name = "MenuSetupHost"
        Me.MenuSetupHost.Size = New System.Drawing.Size(192, 22)
        Me.MenuSetupHost.Text = "FTPホスト名設定"
        '
        'MenuSetupPattern
        '
        Me.MenuSetupPattern.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSetupPatternBackup, Me.MenuSetupPatternRecover})
        Me.MenuSetupPattern.Name = "MenuSetupPattern"
        Me.MenuSetupPattern.Size = New System.Drawing.Size(192, 22)
        Me.MenuSetupPattern.Text = "設定のバックアップ"
        '
        'MenuSetupPatternBackup
        '
        Me.MenuSetupPatternBackup.Name = "MenuSetupPatternBackup"
        Me.MenuSetupPatternBackup.Size = New System.Drawing.Size(153, 22)
        Me.MenuSetupPatternBackup.Text = "設定の保存"
        '
        'MenuSetupPatternRecover
        '
        Me.MenuSetupPatternRecover.Name = "MenuSetupPatternRecover"
        Me.MenuSetupPatternRecover.Size = New System.Drawing.Size(153, 22)
        Me.MenuSetupPatternRecover.Text = "設定の復元"
        '
        'MenuSetupLogTimer
        '
        Me.MenuSetupLogTimer.Name = "MenuSetupLogTimer"
        Me.MenuSetupLogTimer.Size = New System.Drawing.Size(192, 22)
        Me.MenuSetupLogTimer.Text = "ログ表示時間"
        '
        'MenuSetupExecDisp
        '
        Me.MenuSetupExecDisp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSetupExecDispYes, Me.MenuSetupExecDispNo})
        Me.MenuSetupExecDisp.Name = "MenuSetupExecDisp"
        Me.MenuSetupExecDisp.Size = New System.Drawing.Size(192, 22)
        Me.MenuSetupExecDisp.Text = "実行画面表示"
        '
        'MenuSetupExecDispYes
        '
        Me.MenuSetupExecDispYes.Checked = True
        Me.MenuSetupExecDispYes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuSetupExecDispYes.Name = "MenuSetupExecDispYes"
        Me.MenuSetupExecDispYes.Size = New System.Drawing.Size(115, 22)
        Me.MenuSetupExecDispYes.Text = "する"
        '
        'MenuSetupExecDispNo
        '
        Me.MenuSetupExecDispNo.Name = "MenuSetupExecDispNo"
        Me.MenuSetupExecDispNo.Size = New System.Drawing.Size(115, 22)
        Me.MenuSetupExecDispNo.Text = "しない"
        '
        'MenuSetupLogFile
        '
        Me.MenuSetupLogFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSetupLogFileOverWrite, Me.MenuSetupLogFileAppend})
        Me.MenuSetupLogFile.Name = "MenuSetupLogFile"
        Me.MenuSetupLogFile.Size = New System.Drawing.Size(192, 22)
        Me.MenuSetupLogFile.Text = "ログファイル書込み"
        '
        'MenuSetupLogFileOverWrite
        '
        Me.MenuSetupLogFileOverWrite.Checked = True
        Me.MenuSetupLogFileOverWrite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuSetupLogFileOverWrite.Name = "MenuSetupLogFileOverWrite"
        Me.MenuSetupLogFileOverWrite.Size = New System.Drawing.Size(120, 22)
        Me.MenuSetupLogFileOverWrite.Text = "上書き"
        '
        'MenuSetupLogFileAppend
        '
        Me.MenuSetupLogFileAppend.Name = "MenuSetupLogFileAppend"
        Me.MenuSetupLogFileAppend.Size = New System.Drawing.Size(120, 22)
        Me.MenuSetupLogFileAppend.Text = "追加"
        '
        'MenuError
        '
        Me.MenuError.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuErrorNotify, Me.MenuErrorSkip})
        Me.MenuError.Name = "MenuError"
        Me.MenuError.Size = New System.Drawing.Size(192, 22)
        Me.MenuError.Text = "実行時エラー出力"
        '
        'MenuErrorNotify
        '
        Me.MenuErrorNotify.Checked = True
        Me.MenuErrorNotify.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuErrorNotify.Name = "MenuErrorNotify"
        Me.MenuErrorNotify.Size = New System.Drawing.Size(147, 22)
        Me.MenuErrorNotify.Text = "表示する"
        '
        'MenuErrorSkip
        '
        Me.MenuErrorSkip.Name = "MenuErrorSkip"
        Me.MenuErrorSkip.Size = New System.Drawing.Size(147, 22)
        Me.MenuErrorSkip.Text = "表示しない"
        '
        'MenuSetupOption
        '
        Me.MenuSetupOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSetupOptionYes, Me.MenuSetupOptionNo})
        Me.MenuSetupOption.Name = "MenuSetupOption"
        Me.MenuSetupOption.Size = New System.Drawing.Size(192, 22)
        Me.MenuSetupOption.Text = "スキップログ出力"
        '
        'MenuSetupOptionYes
        '
        Me.MenuSetupOptionYes.Name = "MenuSetupOptionYes"
        Me.MenuSetupOptionYes.Size = New System.Drawing.Size(102, 22)
        Me.MenuSetupOptionYes.Text = "あり"
        '
        'MenuSetupOptionNo
        '
        Me.MenuSetupOptionNo.Checked = True
        Me.MenuSetupOptionNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuSetupOptionNo.Name = "MenuSetupOptionNo"
        Me.MenuSetupOptionNo.Size = New System.Drawing.Size(102, 22)
        Me.MenuSetupOptionNo.Text = "なし"
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuHelpHelp, Me.MenuHelpAbout})
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(48, 20)
        Me.MenuHelp.Text = "ヘルプ"
        '
        'MenuHelpHelp
        '
        Me.MenuHelpHelp.Name = "MenuHelpHelp"
        Me.MenuHelpHelp.Size = New System.Drawing.Size(148, 22)
        Me.MenuHelpHelp.Text = "ヘルプ"
        '
        'MenuHelpAbout
        '
        Me.MenuHelpAbout.Name = "MenuHelpAbout"
        Me.MenuHelpAbout.Size = New System.Drawing.Size(148, 22)
        Me.MenuHelpAbout.Text = "ヴァージョン情報"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(79, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "分"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "時"
        '
        'TextMinute
        '
        Me.TextMinute.BackColor = System.Drawing.SystemColors.Control
        Me.TextMinute.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextMinute.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMinute.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.TextMinute.Location = New System.Drawing.Point(53, 8)
        Me.TextMinute.Name = "TextMinute"
        Me.TextMinute.ReadOnly = True
        Me.TextMinute.Size = New System.Drawing.Size(20, 15)
        Me.TextMinute.TabIndex = 2
        Me.TextMinute.Text = "59"
        Me.TextMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextHour
        '
        Me.TextHour.BackColor = System.Drawing.SystemColors.Control
        Me.TextHour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextHour.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextHour.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.TextHour.Location = New System.Drawing.Point(3, 8)
        Me.TextHour.Name = "TextHour"
        Me.TextHour.ReadOnly = True
        Me.TextHour.Size = New System.Drawing.Size(20, 15)
        Me.TextHour.TabIndex = 0
        Me.TextHour.Text = "24"
        Me.TextHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TextMinute)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TextHour)
        Me.Panel1.Location = New System.Drawing.Point(146, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 36)
        Me.Panel1.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.Label5.Location = New System.Drawing.Point(209, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 16)
        Me.Label5.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(107, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "(24時間表示）"
        '
        'PanelSource
        '
        Me.PanelSource.Controls.Add(Me.Panel5)
        Me.PanelSource.Controls.Add(Me.Panel4)
        Me.PanelSource.Controls.Add(Me.Label8)
        Me.PanelSource.Controls.Add(Me.Panel1)
        Me.PanelSource.Controls.Add(Me.TextAuto)
        Me.PanelSource.Controls.Add(Me.Label1)
        Me.PanelSource.Controls.Add(Me.TextTarget)
        Me.PanelSource.Controls.Add(Me.LabelTarget)
        Me.PanelSource.Controls.Add(Me.TextSource)
        Me.PanelSource.Controls.Add(Me.LabelSource)
        Me.PanelSource.Location = New System.Drawing.Point(225, 91)
        Me.PanelSource.Name = "PanelSource"
        Me.PanelSource.Size = New System.Drawing.Size(584, 153)
        Me.PanelSource.TabIndex = 13
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.SunLabel)
        Me.Panel4.Controls.Add(Me.SatLabel)
        Me.Panel4.Controls.Add(Me.FriLabel)
        Me.Panel4.Controls.Add(Me.ThuLabel)
        Me.Panel4.Controls.Add(Me.WedLabel)
        Me.Panel4.Controls.Add(Me.TueLabel)
        Me.Panel4.Controls.Add(Me.MonLabel)
        Me.Panel4.Controls.Add(Me.EveryDayLabel)
        Me.Panel4.Location = New System.Drawing.Point(146, 123)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(325, 27)
        Me.Panel4.TabIndex = 10
        '
        'SunLabel
        '
        Me.SunLabel.AutoSize = True
        Me.SunLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SunLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.SunLabel.Location = New System.Drawing.Point(282, 4)
        Me.SunLabel.Name = "SunLabel"
        Me.SunLabel.Size = New System.Drawing.Size(37, 15)
        Me.SunLabel.TabIndex = 15
        Me.SunLabel.Text = "日曜"
        '
        'SatLabel
        '
        Me.SatLabel.AutoSize = True
        Me.SatLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SatLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.SatLabel.Location = New System.Drawing.Point(242, 4)
        Me.SatLabel.Name = "SatLabel"
        Me.SatLabel.Size = New System.Drawing.Size(37, 15)
        Me.SatLabel.TabIndex = 14
        Me.SatLabel.Text = "土曜"
        '
        'FriLabel
        '
        Me.FriLabel.AutoSize = True
        Me.FriLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FriLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.FriLabel.Location = New System.Drawing.Point(202, 4)
        Me.FriLabel.Name = "FriLabel"
        Me.FriLabel.Size = New System.Drawing.Size(37, 15)
        Me.FriLabel.TabIndex = 13
        Me.FriLabel.Text = "金曜"
        '
        'ThuLabel
        '
        Me.ThuLabel.AutoSize = True
        Me.ThuLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ThuLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.ThuLabel.Location = New System.Drawing.Point(162, 4)
        Me.ThuLabel.Name = "ThuLabel"
        Me.ThuLabel.Size = New System.Drawing.Size(37, 15)
        Me.ThuLabel.TabIndex = 12
        Me.ThuLabel.Text = "木曜"
        '
        'WedLabel
        '
        Me.WedLabel.AutoSize = True
        Me.WedLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WedLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.WedLabel.Location = New System.Drawing.Point(122, 4)
        Me.WedLabel.Name = "WedLabel"
        Me.WedLabel.Size = New System.Drawing.Size(37, 15)
        Me.WedLabel.TabIndex = 11
        Me.WedLabel.Text = "水曜"
        '
        'TueLabel
        '
        Me.TueLabel.AutoSize = True
        Me.TueLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TueLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.TueLabel.Location = New System.Drawing.Point(82, 4)
        Me.TueLabel.Name = "TueLabel"
        Me.TueLabel.Size = New System.Drawing.Size(37, 15)
        Me.TueLabel.TabIndex = 10
        Me.TueLabel.Text = "火曜"
        '
        'MonLabel
        '
        Me.MonLabel.AutoSize = True
        Me.MonLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MonLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.MonLabel.Location = New System.Drawing.Point(42, 4)
        Me.MonLabel.Name = "MonLabel"
        Me.MonLabel.Size = New System.Drawing.Size(37, 15)
        Me.MonLabel.TabIndex = 9
        Me.MonLabel.Text = "月曜"
        '
        'EveryDayLabel
        '
        Me.EveryDayLabel.AutoSize = True
        Me.EveryDayLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EveryDayLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.EveryDayLabel.Location = New System.Drawing.Point(2, 4)
        Me.EveryDayLabel.Name = "EveryDayLabel"
        Me.EveryDayLabel.Size = New System.Drawing.Size(37, 15)
        Me.EveryDayLabel.TabIndex = 8
        Me.EveryDayLabel.Text = "毎日"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 15)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Label8"
        '
        'TextAuto
        '
        Me.TextAuto.BackColor = System.Drawing.SystemColors.Control
        Me.TextAuto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextAuto.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextAuto.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.TextAuto.Location = New System.Drawing.Point(95, 93)
        Me.TextAuto.Name = "TextAuto"
        Me.TextAuto.ReadOnly = True
        Me.TextAuto.Size = New System.Drawing.Size(56, 16)
        Me.TextAuto.TabIndex = 7
        Me.TextAuto.Text = "しない"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "定時実行"
        '
        'TextTarget
        '
        Me.TextTarget.BackColor = System.Drawing.SystemColors.Control
        Me.TextTarget.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextTarget.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextTarget.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.TextTarget.Location = New System.Drawing.Point(95, 64)
        Me.TextTarget.Name = "TextTarget"
        Me.TextTarget.ReadOnly = True
        Me.TextTarget.Size = New System.Drawing.Size(479, 15)
        Me.TextTarget.TabIndex = 4
        Me.TextTarget.Text = "Target"
        '
        'LabelTarget
        '
        Me.LabelTarget.AutoSize = True
        Me.LabelTarget.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelTarget.Location = New System.Drawing.Point(5, 64)
        Me.LabelTarget.Name = "LabelTarget"
        Me.LabelTarget.Size = New System.Drawing.Size(85, 15)
        Me.LabelTarget.TabIndex = 3
        Me.LabelTarget.Text = "バックアップ先"
        '
        'TextSource
        '
        Me.TextSource.BackColor = System.Drawing.SystemColors.Control
        Me.TextSource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextSource.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextSource.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.TextSource.Location = New System.Drawing.Point(95, 34)
        Me.TextSource.Name = "TextSource"
        Me.TextSource.ReadOnly = True
        Me.TextSource.Size = New System.Drawing.Size(479, 15)
        Me.TextSource.TabIndex = 2
        Me.TextSource.Text = "Source"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Controls.Add(Me.VScrollBar1)
        Me.Panel3.Location = New System.Drawing.Point(12, 91)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(207, 227)
        Me.Panel3.TabIndex = 18
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MakeButton, Me.EditButton, Me.DeleteButton, Me.ToolStripSeparator4, Me.UpperButton, Me.LowerButton, Me.ToolStripSeparator3, Me.ExecButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(822, 62)
        Me.ToolStrip1.TabIndex = 19
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'MakeButton
        '
        Me.MakeButton.Image = CType(resources.GetObject("MakeButton.Image"), System.Drawing.Image)
        Me.MakeButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MakeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MakeButton.Name = "MakeButton"
        Me.MakeButton.Size = New System.Drawing.Size(40, 59)
        Me.MakeButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MakeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'EditButton
        '
        Me.EditButton.AutoSize = False
        Me.EditButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditButton.Image = CType(resources.GetObject("EditButton.Image"), System.Drawing.Image)
        Me.EditButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EditButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EditButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(40, 55)
        Me.EditButton.Text = "ToolStripButton2"
        '
        'DeleteButton
        '
        Me.DeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButton.Image = CType(resources.GetObject("DeleteButton.Image"), System.Drawing.Image)
        Me.DeleteButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(40, 59)
        Me.DeleteButton.Text = "ToolStripButton3"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 62)
        '
        'UpperButton
        '
        Me.UpperButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UpperButton.Image = CType(resources.GetObject("UpperButton.Image"), System.Drawing.Image)
        Me.UpperButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UpperButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpperButton.Name = "UpperButton"
        Me.UpperButton.Size = New System.Drawing.Size(40, 59)
        Me.UpperButton.Text = "ToolStripButton1"
        '
        'LowerButton
        '
        Me.LowerButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LowerButton.Image = CType(resources.GetObject("LowerButton.Image"), System.Drawing.Image)
        Me.LowerButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.LowerButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LowerButton.Name = "LowerButton"
        Me.LowerButton.Size = New System.Drawing.Size(40, 59)
        Me.LowerButton.Text = "ToolStripButton2"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 62)
        '
        'ExecButton
        '
        Me.ExecButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExecButton.Image = CType(resources.GetObject("ExecButton.Image"), System.Drawing.Image)
        Me.ExecButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExecButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExecButton.Name = "ExecButton"
        Me.ExecButton.Size = New System.Drawing.Size(40, 59)
        Me.ExecButton.Text = "ToolStripButton4"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FormMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(822, 318)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PanelSource)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FolderDaemon"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelSource.ResumeLayout(False)
        Me.PanelSource.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
