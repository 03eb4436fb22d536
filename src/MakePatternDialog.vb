''' <summary>
''' Edits one backup pattern held in the shared PatternDefine record. Load copies its fields into
''' the controls, or sets defaults when PatternName is empty, and OK_Button_Click checks the
''' controls, writes them back and closes with DialogResult OK. A pattern copies a source folder,
''' local or on an FTP host chosen from FTP_Info, to a target folder. It may also run automatically
''' at an hour and minute on a set of weekdays kept as flags in DayOfWeek. The weekday boxes and
''' EveryDayButton raise each other's CheckedChanged events, so the SettingDays field marks
''' code-driven changes that EveryDayButton's handler must not answer. Choosing a host or browsing a
''' remote source also updates the shared FTP_ address, user name and password variables.
''' </summary>
Public Class MakePatternDialog

    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first failure with a warning, leaving
    ''' the dialog open; only when every check passes are the fields written and DialogResult set to
    ''' OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim Hour As Integer
        Dim Minute As Integer
        Dim Day As Integer

        If TextPattern.Text = "" Then
            MsgBox("パターン名を指定してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextSource.Text = "" Then
            MsgBox("バックアップ元フォルダーを指定してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextTarget.Text = "" Then
            MsgBox("バックアップ先フォルダーを指定してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If RadioAuto.Checked = True Then
            If TextHour.Text <> "" Then
                ' A non-numeric entry becomes -1, so the range check below refuses it with the
                ' same message as an out-of-range one: "7" passes, while "24" and "ab" are both
                ' refused.
                If Not Integer.TryParse(TextHour.Text, Hour) Then Hour = -1
                If Hour < 0 Or Hour > 23 Then
                    MsgBox("自動実行の時刻が不正です。", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Else
                MsgBox("自動実行の時刻を指定してください。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If TextMinute.Text <> "" Then
                If Not Integer.TryParse(TextMinute.Text, Minute) Then Minute = -1
                If Minute < 0 Or Minute > 59 Then
                    MsgBox("自動実行の時刻が不正です。", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Else
                MsgBox("自動実行の時刻を指定してください。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' Day collects the weekday flags: EveryDayButton stores 127, and otherwise each
            ' checked box adds its constant; nothing checked leaves 0, which is refused below.
            Day = 0
            If EveryDayButton.Checked = True Then
                Day = 127
            Else
                If SundayBox.Checked = True Then
                    Day += Sunday
                End If
                If MondayBox.Checked = True Then
                    Day += Monday
                End If
                If TuesdayBox.Checked = True Then
                    Day += Tuesday
                End If
                If WednesdayBox.Checked = True Then
                    Day += Wednesday
                End If
                If ThursdayBox.Checked = True Then
                    Day += Thursday
                End If
                If FridayBox.Checked = True Then
                    Day += Friday
                End If
                If SatdayBox.Checked = True Then
                    Day += Saturday
                End If
            End If
            If Day = 0 Then
                MsgBox("自動実行の曜日を指定してください。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        ' A network pattern keeps the selected host's root address and user name from FTP_Info;
        ' the password is not copied into PatternDefine.
        If LocalRadioButton.Checked = True Then
            PatternDefine.Type = "local"
            PatternDefine.RootAddress = ""
            PatternDefine.UserName = ""
        Else
            PatternDefine.Type = "net"
            ' SelectedIndex is -1 when the combo text matches no list entry, so a typed address
            ' that is not in the list is refused.
            If ComboBox1.SelectedIndex >= 0 Then
                PatternDefine.RootAddress = FTP_Info(ComboBox1.SelectedIndex).RootAddress
            Else
                MsgBox("FTPアドレスの指定が不正です。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            PatternDefine.UserName = FTP_Info(ComboBox1.SelectedIndex).UserName
        End If
        PatternDefine.PatternName = TextPattern.Text
        PatternDefine.SourceFolder = TextSource.Text
        PatternDefine.TargetFolder = TextTarget.Text
        ' A manual pattern stores DayOfWeek 0 and Hour -1, and Load reads Hour >= 0 to decide
        ' whether to restore the automatic settings.
        If RadioAuto.Checked = True Then
            PatternDefine.DayOfWeek = Day
            PatternDefine.Hour = Hour
            PatternDefine.Minute = Minute
            PatternDefine.DoneFlag = CheckBox1.Checked
        Else
            PatternDefine.DayOfWeek = 0
            PatternDefine.Hour = -1
            PatternDefine.Minute = -1
            PatternDefine.DoneFlag = False
        End If
        ' Log output is on only when RadioLogOutput is checked; Load sets both log radio buttons
        ' back from LogOutut.
        If RadioLogOutput.Checked = True Then
            PatternDefine.LogOutut = True
        Else
            PatternDefine.LogOutut = False
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' True while code, rather than the user, is changing EveryDayButton or the weekday boxes, so
    ''' that EveryDayButton_CheckedChanged does nothing.
    ''' </summary>
    Private SettingDays As Boolean
    ''' <summary>
    ''' Fills the host list, then either restores the pattern in PatternDefine or, when its
    ''' PatternName is empty, sets defaults for a new one. Setting controls here fires their
    ''' CheckedChanged handlers, which is why SettingDays is raised first.
    ''' </summary>
    Private Sub MakePatternDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        SettingDays = True
        If FTPcounts > 0 Then
            ComboBox1.Items.Clear()
            For i = 0 To FTPcounts - 1
                ComboBox1.Items.Add(FTP_Info(i).RootAddress)
            Next
            ' Selecting index 0 raises ComboBox1_SelectedIndexChanged, which copies the first
            ' host's user name and password into UserTextBox and the shared FTP_ variables.
            ComboBox1.SelectedIndex = 0
        End If
        If PatternDefine.PatternName <> "" Then
            If PatternDefine.Type = "net" Then
                LocalRadioButton.Checked = False
                NetworkRadioButton.Checked = True
                Panel6.Visible = True
                ' Setting Text selects the list entry with that address when one exists, which
                ' again raises ComboBox1_SelectedIndexChanged.
                ComboBox1.Text = PatternDefine.RootAddress
                i = ComboBox1.SelectedIndex
            Else
                LocalRadioButton.Checked = True
                NetworkRadioButton.Checked = False
                Panel6.Visible = False
            End If
            TextPattern.Text = PatternDefine.PatternName
            TextSource.Text = PatternDefine.SourceFolder
            TextTarget.Text = PatternDefine.TargetFolder
            If PatternDefine.Hour >= 0 Then
                Panel2.Enabled = True
                Panel5.Enabled = True
                ' Checking RadioAuto runs its handler, which fills in the current time and checks
                ' EveryDayButton. The lines after it overwrite those with the saved time and
                ' weekdays, so this order matters.
                RadioAuto.Checked = True
                TextHour.Text = Format(PatternDefine.Hour, "")
                TextMinute.Text = Format(PatternDefine.Minute, "")
                CheckBox1.Checked = PatternDefine.DoneFlag
                SundayBox.Checked = False
                MondayBox.Checked = False
                TuesdayBox.Checked = False
                WednesdayBox.Checked = False
                ThursdayBox.Checked = False
                FridayBox.Checked = False
                SatdayBox.Checked = False
                EveryDayButton.Checked = False
                ' 127 is the value OK stores for EveryDayButton; any other value is read as flags,
                ' with one And test per day.
                If PatternDefine.DayOfWeek = 127 Then
                    EveryDayButton.Checked = True
                Else
                    If (PatternDefine.DayOfWeek And Sunday) <> 0 Then
                        SundayBox.Checked = True
                    End If
                    If (PatternDefine.DayOfWeek And Monday) <> 0 Then
                        MondayBox.Checked = True
                    End If
                    If (PatternDefine.DayOfWeek And Tuesday) <> 0 Then
                        TuesdayBox.Checked = True
                    End If
                    If (PatternDefine.DayOfWeek And Wednesday) <> 0 Then
                        WednesdayBox.Checked = True
                    End If
                    If (PatternDefine.DayOfWeek And Thursday) <> 0 Then
                        ThursdayBox.Checked = True
                    End If
                    If (PatternDefine.DayOfWeek And Friday) <> 0 Then
                        FridayBox.Checked = True
                    End If
                    If (PatternDefine.DayOfWeek And Saturday) <> 0 Then
                        SatdayBox.Checked = True
                    End If
                End If
            Else
                RadioNotAuto.Checked = True
            End If
            If PatternDefine.LogOutut = True Then
                RadioLogOutput.Checked = True
                RadioNoLogout.Checked = False
            Else
                RadioLogOutput.Checked = False
                RadioNoLogout.Checked = True
            End If
        Else
            ' New pattern defaults: local source, manual run, every day preselected for when
            ' automatic is chosen, log output on, and the schedule panels disabled.
            LocalRadioButton.Checked = True
            NetworkRadioButton.Checked = False
            RadioNotAuto.Checked = True
            SundayBox.Checked = False
            MondayBox.Checked = False
            TuesdayBox.Checked = False
            WednesdayBox.Checked = False
            ThursdayBox.Checked = False
            FridayBox.Checked = False
            SatdayBox.Checked = False
            EveryDayButton.Checked = True
            RadioLogOutput.Checked = True
            RadioNoLogout.Checked = False
            CheckBox1.Checked = False
            Panel2.Enabled = False
            Panel5.Enabled = False
            Panel6.Visible = False
            TextPattern.Text = ""
            TextSource.Text = ""
            TextTarget.Text = ""
            ' Loads the first host into the shared FTP_ variables so they hold a host before the
            ' user picks one.
            If FTPcounts > 0 Then
                ComboBox1.Text = FTP_Info(0).RootAddress
                UserTextBox.Text = FTP_Info(0).UserName
                FTP_Address = FTP_Info(0).RootAddress
                FTP_UserName = FTP_Info(0).UserName
                FTP_Password = FTP_Info(0).PassWord
            End If
        End If
        SettingDays = False
    End Sub

    ''' <summary>
    ''' Fills TextSource either from a local folder browser or by browsing an FTP host. The button
    ''' is disabled while a dialog is open and enabled again on every exit path.
    ''' </summary>
    Private Sub ButtonSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSource.Click
        Dim ret As String
        Dim ans As Boolean
        Dim ans2 As Integer
        ButtonSource.Enabled = False
        If LocalRadioButton.Checked = True Then
            ans = (FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK)
            If ans = True Then
                ret = FolderBrowserDialog1.SelectedPath
                ret = TrimLast(ret, "\"c)
            Else
                ' Cancelling the local browser clears the source text, unlike ButtonTarget, which
                ' keeps the previous value.
                ret = ""
            End If
            TextSource.Text = ret
            ButtonSource.Enabled = True
            Exit Sub
        End If
        ' Remote browsing needs at least one host and Decryption set to True, which
        ' NetworkRadioButton_CheckedChanged does after a successful FTP setup.
        If FTPcounts = 0 Or Decryption = False Then
            MsgBox("FTPホストを設定してください。", MsgBoxStyle.Exclamation)
            ButtonSource.Enabled = True
            Exit Sub
        End If
        ' A typed address that matches no list entry is rejected here, as OK does.
        If ComboBox1.SelectedIndex < 0 Then
            MsgBox("FTPアドレスの指定が不正です。", MsgBoxStyle.Exclamation)
            ButtonSource.Enabled = True
            Exit Sub
        End If
        ' A non-empty TextSource is used as the start address. The selected host's address and
        ' credentials are used instead when the text is empty or no user name is loaded yet.
        FTP_Address = TextSource.Text()
        If TextSource.Text() <> "" Then
            FTP_Address = TextSource.Text()
            If FTP_UserName = "" Then
                FTP_Address = FTP_Info(ComboBox1.SelectedIndex).RootAddress
                FTP_UserName = FTP_Info(ComboBox1.SelectedIndex).UserName
                FTP_Password = FTP_Info(ComboBox1.SelectedIndex).PassWord
            End If
        Else
            FTP_Address = FTP_Info(ComboBox1.SelectedIndex).RootAddress
            FTP_UserName = FTP_Info(ComboBox1.SelectedIndex).UserName
            FTP_Password = FTP_Info(ComboBox1.SelectedIndex).PassWord
        End If
        ' Each pass downloads the listing for FTP_Address. The loop repeats only when the folder
        ' dialog returns OK with Action equal to "open"; every other outcome, including an empty
        ' HostResponce, ends it with FTP_Address as the chosen source.
        Do
            HostResponce = HostFolderDownload(FTP_Address)
            If HostResponce <> "" Then
                ans2 = ShowNetFoldersDialog.ShowDialog()
                If ans2 = System.Windows.Forms.DialogResult.OK Then
                    If Action <> "open" Then
                        ret = FTP_Address
                        Exit Do
                    End If
                Else
                    ret = FTP_Address
                    Exit Do
                End If
            Else
                ret = FTP_Address
                Exit Do
            End If
        Loop
        TextSource.Text = ret
        ButtonSource.Enabled = True
    End Sub

    ''' <summary>
    ''' Cancel keeps the previous target text saved in bfr; OK replaces it with the chosen path
    ''' passed through TrimLast.
    ''' </summary>
    Private Sub ButtonTarget_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonTarget.Click
        Dim ans As DialogResult
        Dim ret As String
        Dim bfr As String
        bfr = TextTarget.Text
        ButtonTarget.Enabled = False
        ans = FolderBrowserDialog1.ShowDialog()
        If ans = System.Windows.Forms.DialogResult.OK Then
            ret = FolderBrowserDialog1.SelectedPath
            ret = TrimLast(ret, "\"c)
        Else
            ret = bfr
        End If
        TextTarget.Text = ret
        ButtonTarget.Enabled = True
    End Sub

    ''' <summary>
    ''' Choosing automatic enables the schedule panels and fills in the current time as a default,
    ''' with every day selected; at 14:05 the boxes get "14" and "5", since CStr adds no leading
    ''' zero.
    ''' </summary>
    Private Sub RadioAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAuto.CheckedChanged
        Dim dt As DateTime
        If RadioAuto.Checked = True Then
            Panel2.Enabled = True
            Panel5.Enabled = True
            dt = Date.Now
            ' SettingDays stops EveryDayButton's handler from clearing the weekday boxes when it is
            ' checked below.
            SettingDays = True
            TextHour.Text = CStr(dt.Hour)
            TextMinute.Text = CStr(dt.Minute)
            EveryDayButton.Checked = True
        End If
        ' Runs on both branches, so a change that unchecks RadioAuto also leaves SettingDays
        ' False.
        SettingDays = False
    End Sub

    ''' <summary>
    ''' Only disables the schedule panels; the time and weekday controls keep their values, which OK
    ''' ignores because RadioAuto is not checked.
    ''' </summary>
    Private Sub RadioNotAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNotAuto.CheckedChanged
        If RadioNotAuto.Checked = True Then
            Panel2.Enabled = False
            Panel5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' With no hosts configured, choosing network first opens FTPSetupDialog. OK sets Decryption
    ''' and makes FTP_RootAddress the only list entry, while cancel clears the FTP fields and
    ''' switches back to local.
    ''' </summary>
    Private Sub NetworkRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NetworkRadioButton.CheckedChanged
        Dim ans As DialogResult
        If NetworkRadioButton.Checked = True Then
            If FTPcounts = 0 Then
                MsgBox("FTPアドレスが設定されていません。", MsgBoxStyle.Exclamation)
                ans = FTPSetupDialog.ShowDialog()
                If ans = System.Windows.Forms.DialogResult.OK Then
                    Decryption = True
                    FTP_Address = FTP_RootAddress
                    ComboBox1.Text = FTP_RootAddress
                    UserTextBox.Text = FTP_UserName
                    ComboBox1.Items.Clear()
                    ComboBox1.Items.Add(FTP_RootAddress)
                Else
                    FTP_Address = ""
                    ComboBox1.Text = ""
                    UserTextBox.Text = ""
                    LocalRadioButton.Checked = True
                    NetworkRadioButton.Checked = False
                End If
            End If
            Panel6.Visible = True
        Else
            Panel6.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' When the user checks it, every weekday box is cleared so that the two ways of choosing days
    ''' do not mix.
    ''' </summary>
    Private Sub EveryDayButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EveryDayButton.CheckedChanged
        If SettingDays = False Then
            If EveryDayButton.Checked = True Then
                SundayBox.Checked = False
                MondayBox.Checked = False
                TuesdayBox.Checked = False
                WednesdayBox.Checked = False
                ThursdayBox.Checked = False
                FridayBox.Checked = False
                SatdayBox.Checked = False
            Else
                ' An uncheck that arrives with SettingDays False reloads the weekday boxes from the
                ' saved PatternDefine.DayOfWeek. A saved 127 checks EveryDayButton again instead.
                SettingDays = True
                If PatternDefine.DayOfWeek >= 0 Then
                    If PatternDefine.DayOfWeek = 127 Then
                        EveryDayButton.Checked = True
                    Else
                        If (PatternDefine.DayOfWeek And Sunday) <> 0 Then
                            SundayBox.Checked = True
                        End If
                        If (PatternDefine.DayOfWeek And Monday) <> 0 Then
                            MondayBox.Checked = True
                        End If
                        If (PatternDefine.DayOfWeek And Tuesday) <> 0 Then
                            TuesdayBox.Checked = True
                        End If
                        If (PatternDefine.DayOfWeek And Wednesday) <> 0 Then
                            WednesdayBox.Checked = True
                        End If
                        If (PatternDefine.DayOfWeek And Thursday) <> 0 Then
                            ThursdayBox.Checked = True
                        End If
                        If (PatternDefine.DayOfWeek And Friday) <> 0 Then
                            FridayBox.Checked = True
                        End If
                        If (PatternDefine.DayOfWeek And Saturday) <> 0 Then
                            SatdayBox.Checked = True
                        End If
                    End If
                End If
                SettingDays = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected host's user name and password into UserTextBox and the shared FTP_
    ''' variables, and its address into FTP_RootAddress, so that they match the chosen host.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim s As Integer
        s = ComboBox1.SelectedIndex
        UserTextBox.Text = FTP_Info(s).UserName
        FTP_RootAddress = ComboBox1.Text
        FTP_UserName = UserTextBox.Text
        FTP_Password = FTP_Info(s).PassWord
    End Sub

    ''' <summary>
    ''' Checking any single weekday unchecks EveryDayButton; unchecking a weekday changes nothing
    ''' else, so OK may find Day 0 and refuse it.
    ''' </summary>
    Private Sub MondayBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MondayBox.CheckedChanged
        ' Raising SettingDays keeps the EveryDayButton uncheck below from reloading saved weekdays
        ' on top of the user's choice.
        SettingDays = True
        If MondayBox.Checked = True Then
            EveryDayButton.Checked = False
        End If
        SettingDays = False
    End Sub

    ''' <summary>
    ''' Follows the same pattern as MondayBox_CheckedChanged, as do the handlers for the other days
    ''' below.
    ''' </summary>
    Private Sub TuesdayBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TuesdayBox.CheckedChanged
        SettingDays = True
        If TuesdayBox.Checked = True Then
            EveryDayButton.Checked = False
        End If
        SettingDays = False
    End Sub

    Private Sub WednesdayBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WednesdayBox.CheckedChanged
        SettingDays = True
        If WednesdayBox.Checked = True Then
            EveryDayButton.Checked = False
        End If
        SettingDays = False
    End Sub

    Private Sub ThursdayBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThursdayBox.CheckedChanged
        SettingDays = True
        If ThursdayBox.Checked = True Then
            EveryDayButton.Checked = False
        End If
        SettingDays = False
    End Sub

    Private Sub FridayBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FridayBox.CheckedChanged
        SettingDays = True
        If FridayBox.Checked = True Then
            EveryDayButton.Checked = False
        End If
        SettingDays = False
    End Sub

    Private Sub SatdayBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SatdayBox.CheckedChanged
        SettingDays = True
        If SatdayBox.Checked = True Then
            EveryDayButton.Checked = False
        End If
        SettingDays = False
    End Sub

    ''' <summary>
    ''' Like every weekday handler, it ends with SettingDays False whatever its value was on entry.
    ''' </summary>
    Private Sub SundayBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SundayBox.CheckedChanged
        SettingDays = True
        If SundayBox.Checked = True Then
            EveryDayButton.Checked = False
        End If
        SettingDays = False
    End Sub
End Class
