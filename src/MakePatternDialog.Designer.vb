<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MakePatternDialog
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MakePatternDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.RadioLogOutput = New System.Windows.Forms.RadioButton
        Me.RadioNoLogout = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.UserTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.SundayBox = New System.Windows.Forms.CheckBox
        Me.SatdayBox = New System.Windows.Forms.CheckBox
        Me.FridayBox = New System.Windows.Forms.CheckBox
        Me.ThursdayBox = New System.Windows.Forms.CheckBox
        Me.WednesdayBox = New System.Windows.Forms.CheckBox
        Me.TuesdayBox = New System.Windows.Forms.CheckBox
        Me.MondayBox = New System.Windows.Forms.CheckBox
        Me.EveryDayButton = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.RadioAuto = New System.Windows.Forms.RadioButton
        Me.RadioNotAuto = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.NetworkRadioButton = New System.Windows.Forms.RadioButton
        Me.LocalRadioButton = New System.Windows.Forms.RadioButton
        Me.TextPattern = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextMinute = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextHour = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ButtonTarget = New System.Windows.Forms.Button
        Me.TextTarget = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonSource = New System.Windows.Forms.Button
        Me.TextSource = New System.Windows.Forms.TextBox
        Me.LabelSource = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(652, 256)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(206, 45)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(11, 7)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(81, 30)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cancel_Button.Location = New System.Drawing.Point(114, 7)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(81, 30)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.TextPattern)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.ButtonTarget)
        Me.Panel1.Controls.Add(Me.TextTarget)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ButtonSource)
        Me.Panel1.Controls.Add(Me.TextSource)
        Me.Panel1.Controls.Add(Me.LabelSource)
        Me.Panel1.Location = New System.Drawing.Point(23, 22)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(835, 232)
        Me.Panel1.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 205)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 15)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "ログ出力"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.RadioLogOutput)
        Me.Panel7.Controls.Add(Me.RadioNoLogout)
        Me.Panel7.Location = New System.Drawing.Point(123, 200)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(148, 24)
        Me.Panel7.TabIndex = 23
        '
        'RadioLogOutput
        '
        Me.RadioLogOutput.AutoSize = True
        Me.RadioLogOutput.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioLogOutput.Location = New System.Drawing.Point(91, 4)
        Me.RadioLogOutput.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioLogOutput.Name = "RadioLogOutput"
        Me.RadioLogOutput.Size = New System.Drawing.Size(49, 19)
        Me.RadioLogOutput.TabIndex = 13
        Me.RadioLogOutput.TabStop = True
        Me.RadioLogOutput.Text = "する"
        Me.RadioLogOutput.UseVisualStyleBackColor = True
        '
        'RadioNoLogout
        '
        Me.RadioNoLogout.AutoSize = True
        Me.RadioNoLogout.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioNoLogout.Location = New System.Drawing.Point(4, 2)
        Me.RadioNoLogout.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioNoLogout.Name = "RadioNoLogout"
        Me.RadioNoLogout.Size = New System.Drawing.Size(61, 19)
        Me.RadioNoLogout.TabIndex = 12
        Me.RadioNoLogout.TabStop = True
        Me.RadioNoLogout.Text = "しない"
        Me.RadioNoLogout.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.UserTextBox)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.ComboBox1)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Location = New System.Drawing.Point(247, 4)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(583, 31)
        Me.Panel6.TabIndex = 21
        '
        'UserTextBox
        '
        Me.UserTextBox.Location = New System.Drawing.Point(326, 1)
        Me.UserTextBox.Name = "UserTextBox"
        Me.UserTextBox.Size = New System.Drawing.Size(249, 22)
        Me.UserTextBox.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(262, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 15)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "ユーザ名"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(65, 0)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(191, 23)
        Me.ComboBox1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "ホスト名"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.SundayBox)
        Me.Panel5.Controls.Add(Me.SatdayBox)
        Me.Panel5.Controls.Add(Me.FridayBox)
        Me.Panel5.Controls.Add(Me.ThursdayBox)
        Me.Panel5.Controls.Add(Me.WednesdayBox)
        Me.Panel5.Controls.Add(Me.TuesdayBox)
        Me.Panel5.Controls.Add(Me.MondayBox)
        Me.Panel5.Controls.Add(Me.EveryDayButton)
        Me.Panel5.Location = New System.Drawing.Point(282, 198)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(507, 27)
        Me.Panel5.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 15)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "実行曜日"
        '
        'SundayBox
        '
        Me.SundayBox.AutoSize = True
        Me.SundayBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SundayBox.Location = New System.Drawing.Point(450, 5)
        Me.SundayBox.Name = "SundayBox"
        Me.SundayBox.Size = New System.Drawing.Size(41, 19)
        Me.SundayBox.TabIndex = 7
        Me.SundayBox.Text = "日"
        Me.SundayBox.UseVisualStyleBackColor = True
        '
        'SatdayBox
        '
        Me.SatdayBox.AutoSize = True
        Me.SatdayBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SatdayBox.Location = New System.Drawing.Point(400, 5)
        Me.SatdayBox.Name = "SatdayBox"
        Me.SatdayBox.Size = New System.Drawing.Size(41, 19)
        Me.SatdayBox.TabIndex = 6
        Me.SatdayBox.Text = "土"
        Me.SatdayBox.UseVisualStyleBackColor = True
        '
        'FridayBox
        '
        Me.FridayBox.AutoSize = True
        Me.FridayBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FridayBox.Location = New System.Drawing.Point(350, 5)
        Me.FridayBox.Name = "FridayBox"
        Me.FridayBox.Size = New System.Drawing.Size(41, 19)
        Me.FridayBox.TabIndex = 5
        Me.FridayBox.Text = "金"
        Me.FridayBox.UseVisualStyleBackColor = True
        '
        'ThursdayBox
        '
        Me.ThursdayBox.AutoSize = True
        Me.ThursdayBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ThursdayBox.Location = New System.Drawing.Point(300, 5)
        Me.ThursdayBox.Name = "ThursdayBox"
        Me.ThursdayBox.Size = New System.Drawing.Size(41, 19)
        Me.ThursdayBox.TabIndex = 4
        Me.ThursdayBox.Text = "木"
        Me.ThursdayBox.UseVisualStyleBackColor = True
        '
        'WednesdayBox
        '
        Me.WednesdayBox.AutoSize = True
        Me.WednesdayBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WednesdayBox.Location = New System.Drawing.Point(250, 5)
        Me.WednesdayBox.Name = "WednesdayBox"
        Me.WednesdayBox.Size = New System.Drawing.Size(41, 19)
        Me.WednesdayBox.TabIndex = 3
        Me.WednesdayBox.Text = "水"
        Me.WednesdayBox.UseVisualStyleBackColor = True
        '
        'TuesdayBox
        '
        Me.TuesdayBox.AutoSize = True
        Me.TuesdayBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TuesdayBox.Location = New System.Drawing.Point(200, 5)
        Me.TuesdayBox.Name = "TuesdayBox"
        Me.TuesdayBox.Size = New System.Drawing.Size(41, 19)
        Me.TuesdayBox.TabIndex = 2
        Me.TuesdayBox.Text = "火"
        Me.TuesdayBox.UseVisualStyleBackColor = True
        '
        'MondayBox
        '
        Me.MondayBox.AutoSize = True
        Me.MondayBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MondayBox.Location = New System.Drawing.Point(150, 5)
        Me.MondayBox.Name = "MondayBox"
        Me.MondayBox.Size = New System.Drawing.Size(41, 19)
        Me.MondayBox.TabIndex = 1
        Me.MondayBox.Text = "月"
        Me.MondayBox.UseVisualStyleBackColor = True
        '
        'EveryDayButton
        '
        Me.EveryDayButton.AutoSize = True
        Me.EveryDayButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EveryDayButton.Location = New System.Drawing.Point(85, 4)
        Me.EveryDayButton.Name = "EveryDayButton"
        Me.EveryDayButton.Size = New System.Drawing.Size(55, 19)
        Me.EveryDayButton.TabIndex = 0
        Me.EveryDayButton.TabStop = True
        Me.EveryDayButton.Text = "毎日"
        Me.EveryDayButton.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.RadioAuto)
        Me.Panel4.Controls.Add(Me.RadioNotAuto)
        Me.Panel4.Location = New System.Drawing.Point(123, 159)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(148, 24)
        Me.Panel4.TabIndex = 19
        '
        'RadioAuto
        '
        Me.RadioAuto.AutoSize = True
        Me.RadioAuto.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioAuto.Location = New System.Drawing.Point(91, 2)
        Me.RadioAuto.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioAuto.Name = "RadioAuto"
        Me.RadioAuto.Size = New System.Drawing.Size(49, 19)
        Me.RadioAuto.TabIndex = 13
        Me.RadioAuto.TabStop = True
        Me.RadioAuto.Text = "する"
        Me.RadioAuto.UseVisualStyleBackColor = True
        '
        'RadioNotAuto
        '
        Me.RadioNotAuto.AutoSize = True
        Me.RadioNotAuto.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioNotAuto.Location = New System.Drawing.Point(6, 2)
        Me.RadioNotAuto.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioNotAuto.Name = "RadioNotAuto"
        Me.RadioNotAuto.Size = New System.Drawing.Size(61, 19)
        Me.RadioNotAuto.TabIndex = 12
        Me.RadioNotAuto.TabStop = True
        Me.RadioNotAuto.Text = "しない"
        Me.RadioNotAuto.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.NetworkRadioButton)
        Me.Panel3.Controls.Add(Me.LocalRadioButton)
        Me.Panel3.Location = New System.Drawing.Point(16, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(210, 26)
        Me.Panel3.TabIndex = 18
        '
        'NetworkRadioButton
        '
        Me.NetworkRadioButton.AutoSize = True
        Me.NetworkRadioButton.Location = New System.Drawing.Point(107, 3)
        Me.NetworkRadioButton.Name = "NetworkRadioButton"
        Me.NetworkRadioButton.Size = New System.Drawing.Size(90, 19)
        Me.NetworkRadioButton.TabIndex = 17
        Me.NetworkRadioButton.TabStop = True
        Me.NetworkRadioButton.Text = "ネットワーク"
        Me.NetworkRadioButton.UseVisualStyleBackColor = True
        '
        'LocalRadioButton
        '
        Me.LocalRadioButton.AutoSize = True
        Me.LocalRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.LocalRadioButton.Name = "LocalRadioButton"
        Me.LocalRadioButton.Size = New System.Drawing.Size(71, 19)
        Me.LocalRadioButton.TabIndex = 16
        Me.LocalRadioButton.TabStop = True
        Me.LocalRadioButton.Text = "ローカル"
        Me.LocalRadioButton.UseVisualStyleBackColor = True
        '
        'TextPattern
        '
        Me.TextPattern.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextPattern.Location = New System.Drawing.Point(123, 42)
        Me.TextPattern.Margin = New System.Windows.Forms.Padding(4)
        Me.TextPattern.Name = "TextPattern"
        Me.TextPattern.Size = New System.Drawing.Size(259, 22)
        Me.TextPattern.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 45)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 15)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "パターン名"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.TextMinute)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.TextHour)
        Me.Panel2.Location = New System.Drawing.Point(282, 155)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(507, 36)
        Me.Panel2.TabIndex = 11
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(363, 9)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(89, 20)
        Me.CheckBox1.TabIndex = 16
        Me.CheckBox1.Text = "処理済み"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(185, 10)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(97, 15)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "(２４時間表示)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(143, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "分"
        '
        'TextMinute
        '
        Me.TextMinute.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextMinute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextMinute.Location = New System.Drawing.Point(91, 6)
        Me.TextMinute.Margin = New System.Windows.Forms.Padding(4)
        Me.TextMinute.Name = "TextMinute"
        Me.TextMinute.Size = New System.Drawing.Size(37, 22)
        Me.TextMinute.TabIndex = 2
        Me.TextMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(51, 10)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "時"
        '
        'TextHour
        '
        Me.TextHour.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextHour.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextHour.Location = New System.Drawing.Point(4, 6)
        Me.TextHour.Margin = New System.Windows.Forms.Padding(4)
        Me.TextHour.Name = "TextHour"
        Me.TextHour.Size = New System.Drawing.Size(37, 22)
        Me.TextHour.TabIndex = 0
        Me.TextHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(13, 165)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 15)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "定時実行"
        '
        'ButtonTarget
        '
        Me.ButtonTarget.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonTarget.Location = New System.Drawing.Point(746, 117)
        Me.ButtonTarget.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonTarget.Name = "ButtonTarget"
        Me.ButtonTarget.Size = New System.Drawing.Size(75, 30)
        Me.ButtonTarget.TabIndex = 5
        Me.ButtonTarget.Text = "参照"
        Me.ButtonTarget.UseVisualStyleBackColor = True
        '
        'TextTarget
        '
        Me.TextTarget.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextTarget.Location = New System.Drawing.Point(123, 122)
        Me.TextTarget.Margin = New System.Windows.Forms.Padding(4)
        Me.TextTarget.Name = "TextTarget"
        Me.TextTarget.Size = New System.Drawing.Size(615, 22)
        Me.TextTarget.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 125)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "バックアップ先"
        '
        'ButtonSource
        '
        Me.ButtonSource.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonSource.Location = New System.Drawing.Point(746, 77)
        Me.ButtonSource.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSource.Name = "ButtonSource"
        Me.ButtonSource.Size = New System.Drawing.Size(75, 30)
        Me.ButtonSource.TabIndex = 2
        Me.ButtonSource.Text = "参照"
        Me.ButtonSource.UseVisualStyleBackColor = True
        '
        'TextSource
        '
        Me.TextSource.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextSource.Location = New System.Drawing.Point(123, 80)
        Me.TextSource.Margin = New System.Windows.Forms.Padding(4)
        Me.TextSource.Name = "TextSource"
        Me.TextSource.Size = New System.Drawing.Size(615, 22)
        Me.TextSource.TabIndex = 1
        '
        'LabelSource
        '
        Me.LabelSource.AutoSize = True
        Me.LabelSource.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSource.Location = New System.Drawing.Point(13, 85)
        Me.LabelSource.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSource.Name = "LabelSource"
        Me.LabelSource.Size = New System.Drawing.Size(85, 15)
        Me.LabelSource.TabIndex = 0
        Me.LabelSource.Text = "バックアップ元"
        '
        'MakePatternDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(865, 314)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MakePatternDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "パターン作製"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelSource As System.Windows.Forms.Label
    Friend WithEvents ButtonTarget As System.Windows.Forms.Button
    Friend WithEvents TextTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonSource As System.Windows.Forms.Button
    Friend WithEvents TextSource As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextMinute As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextHour As System.Windows.Forms.TextBox
    Friend WithEvents RadioAuto As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNotAuto As System.Windows.Forms.RadioButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TextPattern As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NetworkRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LocalRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents SundayBox As System.Windows.Forms.CheckBox
    Friend WithEvents SatdayBox As System.Windows.Forms.CheckBox
    Friend WithEvents FridayBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThursdayBox As System.Windows.Forms.CheckBox
    Friend WithEvents WednesdayBox As System.Windows.Forms.CheckBox
    Friend WithEvents TuesdayBox As System.Windows.Forms.CheckBox
    Friend WithEvents MondayBox As System.Windows.Forms.CheckBox
    Friend WithEvents EveryDayButton As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents RadioLogOutput As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNoLogout As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
