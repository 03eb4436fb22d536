' Runs the main form's startup, its two timers and its menu commands. Load builds the data file
' paths in a folder on drive C named after the application title, creates any missing files, reads
' the ini and sets the menu check marks from it, then arms Timer2. Timer2 fires once: it sizes the
' list, loads the patterns, makes sure network patterns have FTP entries, refreshes
' AutoBackup.txt, draws the list and starts Timer1. Timer1 then wakes about once a minute and runs
' every pattern whose day, hour and minute match and whose DoneFlag is clear, writes the logs and
' redraws. All of this shares PatternData, BackupNo, SelNo, LogText, LogLines and flags such as
' StartMode and bCloseFlag.
Option Strict Off
Option Explicit On


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Brings the window back and resets the detail area to "nothing selected", as Load does. It
    ''' then reloads the patterns through Timer2 with StartMode False, so the DoneFlag values are
    ''' kept rather than cleared.
    ''' </summary>
    Private Sub ContextMenuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuOpen.Click

        '---<<コンテキストメニューのオープンを選択したとき>>---
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.ShowInTaskbar = True

        ' With SelNo at -1 no row matches in DisplayPattern, so every name is drawn in black and
        ' the edit, delete, move and run controls stay disabled as set below.
        SelNo = -1

        MenuFileEdit.Enabled = False
        MenuFileDelete.Enabled = False
        MenuFilePatternUpper.Enabled = False
        MenuFilePatternLower.Enabled = False
        MenuFileExec.Enabled = False
        EditButton.Enabled = False
        DeleteButton.Enabled = False
        UpperButton.Enabled = False
        LowerButton.Enabled = False
        ExecButton.Enabled = False

        Label8.Text = "ローカル"
        Label8.Visible = False
        ' Label8 (local pattern) and Panel5 (network pattern) share one position; DisplayPattern
        ' shows one or the other for the selected pattern.
        Panel5.Left = Label8.Left
        Panel5.Visible = False
        TextSource.Text = ""
        TextTarget.Text = ""
        TextAuto.Text = ""
        TextHour.Text = ""
        TextMinute.Text = ""
        StartMode = False
        ' A short 100 ms delay lets the reload run right after the window is restored. Timer2_Tick
        ' disables itself, so it runs once for each time it is enabled.
        Me.Timer2.Interval = 100
        Me.Timer2.Enabled = True

    End Sub

    Private Sub ContextMenuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuExit.Click
        '---<<コンテキストメニューの終了を選択したとき>>---
        If MsgBox("FolderDaemonpを終了します。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            ' bCloseFlag is set before Close, so it is already True while the form's closing runs.
            bCloseFlag = True
            ' コンテキストメニューの終了
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' When Windows asks to end the session, bCloseFlag is set before the message is handled, so a
    ''' shutdown close is flagged the same way as an exit from the menus.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        '---<<Windowsメッセージのプロシージャーオーバーライド処理>>-------'
        If m.Msg = WM_QUERYENDSESSION Then
            bCloseFlag = True   ' クローズフラグセット
        End If
        ' Every message, including WM_QUERYENDSESSION, must still reach the base handler, or the
        ' form would stop processing messages.
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' The order of steps matters: the paths are set before the files are created, ReadIniFile runs
    ''' before the check marks that mirror its flags, and Timer2 is armed last with StartMode True.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sDataFolder As String       ' データフォルダー
        Dim bDataExists As Boolean      ' データ格納ディレクトリの存在

        Dim myStreamWrite As System.IO.StreamWriter

        bCloseFlag = False       ' クローズフラグ初期化

        Decryption = True

        ' Version is taken apart one field at a time: each GetBefore result is stored, and Version
        ' is replaced by the GetFollow result before the next field is read.
        Version = My.Application.Info.Version.ToString()
        MajorVersion = GetBefore(Version, "."c)
        Version = GetFollow(Version, "."c)
        MinorVersion = GetBefore(Version, "."c)
        Version = GetFollow(Version, "."c)
        EditionNo = GetBefore(Version, "."c)
        Version = GetFollow(Version, "."c)
        RevisionNo = GetBefore(Version, "."c)

        ' The window title shows only the major and minor parts.
        Me.Text = My.Application.Info.Title & " " & Format(MajorVersion, "") & "." & Format(MinorVersion, "")
        '----< ファイル関係の設定 >-----------------------------------

        '----< Windows領域に "フォルダデーモン" フォルダー名作成 >-------
        sDataFolder = "C:\" & My.Application.Info.Title
        ' Every data file lives in sDataFolder. LastLogFileName and AutoBackupFileName are not
        ' created here: Timer1 and AutoBackup write them later.
        IniFileName = sDataFolder & "\" & My.Application.Info.Title & ".ini"
        PatternFileName = sDataFolder & "\pattern.txt"
        LogFileName = sDataFolder & "\FolderDaemonLog.txt"
        IgnoredFileName = sDataFolder & "\IgnoredFile.txt"
        ErrorLogFileName = sDataFolder & "\ErrorLogFile.txt"
        LastLogFileName = sDataFolder & "\LogData.txt"
        AutoBackupFileName = sDataFolder & "\AutoBackup.txt"

        ' If the folder or any file cannot be created, the message is shown and End stops the
        ' program at once, because nothing after this point can work without these files.
        Try
            bDataExists = My.Computer.FileSystem.DirectoryExists(sDataFolder)
            If Not bDataExists Then
                My.Computer.FileSystem.CreateDirectory(sDataFolder)
            End If

            ' Only a missing pattern file is reported to the user. Each missing file is created
            ' empty by opening a StreamWriter without append and closing it, and existing files
            ' are left untouched.
            bDataExists = My.Computer.FileSystem.FileExists(PatternFileName)
            If Not bDataExists Then
                MsgBox("パターンファイルがありません。", MsgBoxStyle.Exclamation)
                myStreamWrite = New System.IO.StreamWriter(PatternFileName, False, System.Text.Encoding.Default)
                myStreamWrite.Close()
            End If

            bDataExists = My.Computer.FileSystem.FileExists(LogFileName)
            If Not bDataExists Then
                myStreamWrite = New System.IO.StreamWriter(LogFileName, False, System.Text.Encoding.Default)
                myStreamWrite.Close()
            End If

            bDataExists = My.Computer.FileSystem.FileExists(IgnoredFileName)
            If Not bDataExists Then
                myStreamWrite = New System.IO.StreamWriter(IgnoredFileName, False, System.Text.Encoding.Default)
                myStreamWrite.Close()
            End If

            bDataExists = My.Computer.FileSystem.FileExists(ErrorLogFileName)
            If Not bDataExists Then
                myStreamWrite = New System.IO.StreamWriter(ErrorLogFileName, False, System.Text.Encoding.Default)
                myStreamWrite.Close()
            End If

            ' An empty ini is created if none exists, because AutoBackup opens it with
            ' OpenTextFileReader, which throws when the file is missing.
            bDataExists = My.Computer.FileSystem.FileExists(IniFileName)
            If Not bDataExists Then
                myStreamWrite = New System.IO.StreamWriter(IniFileName, False, System.Text.Encoding.Default)
                myStreamWrite.Close()
            End If

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "FolderDaemonフォルダー作成", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
            End
        End Try

        '----< 拡張子設定 >-------------------------------------------------
        ReDim Extension(11)
        ' ReDim Extension(11) gives twelve slots, 0 through 11, and each one is filled here.
        Extension(0) = "bat"
        Extension(1) = "cpp"
        Extension(2) = "doc"
        Extension(3) = "hlp"
        Extension(4) = "htm"
        Extension(5) = "html"
        Extension(6) = "ini"
        Extension(7) = "inf"
        Extension(8) = "js"
        Extension(9) = "log"
        Extension(10) = "pl"
        Extension(11) = "txt"


        '----< FolderDaemon Iniファイルの読出し>-------------------------

        ReadIniFile()

        ' Each pair of menu items mirrors one flag read by ReadIniFile, and each branch checks
        ' exactly one item of the pair.
        If NoDispForm = True Then
            MenuSetupExecDispYes.Checked = False
            MenuSetupExecDispNo.Checked = True
        Else
            MenuSetupExecDispYes.Checked = True
            MenuSetupExecDispNo.Checked = False
        End If

        If LogAppendFlag = False Then
            MenuSetupLogFileAppend.Checked = False
            MenuSetupLogFileOverWrite.Checked = True
        Else
            MenuSetupLogFileAppend.Checked = True
            MenuSetupLogFileOverWrite.Checked = False
        End If

        ' This pair is inverted: SkipErrorFlag False means errors are reported, so Notify is the
        ' item checked.
        If SkipErrorFlag = False Then
            MenuErrorNotify.Checked = True
            MenuErrorSkip.Checked = False
        Else
            MenuErrorNotify.Checked = False
            MenuErrorSkip.Checked = True
        End If

        If DebugOut = True Then
            MenuSetupOptionYes.Checked = True
            MenuSetupOptionNo.Checked = False
        Else
            MenuSetupOptionYes.Checked = False
            MenuSetupOptionNo.Checked = True
        End If

        '----< ログファイルの表示 >---------------------------------------
        TextLogFile.Text = LogFileName
        LogLabel.Text = ""

        ' CheckBox1 is checked when LogAll is False, the opposite of the flag.
        If LogAll = True Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If

        CheckBox2.Checked = NoLogsFlag

        '----< 初期設定 >-------------------------------------------------
        SelNo = -1   ' 実行指定番号初期化
        MenuFileEdit.Enabled = False       ' 編集メニュー無効化
        MenuFileDelete.Enabled = False     ' 消去メニュー無効化
        MenuFilePatternUpper.Enabled = False
        MenuFilePatternLower.Enabled = False
        MenuFileExec.Enabled = False       ' 実行メニュー無効化
        EditButton.Enabled = False
        DeleteButton.Enabled = False
        UpperButton.Enabled = False
        LowerButton.Enabled = False
        ExecButton.Enabled = False

        ' This repeats the reset done in ContextMenuOpen_Click and also clears the host and user
        ' labels.
        Label8.Text = "ローカル"
        Label8.Visible = False
        Panel5.Left = Label8.Left
        Panel5.Visible = False
        TextSource.Text = ""
        TextTarget.Text = ""
        TextAuto.Text = ""
        TextHour.Text = ""
        TextMinute.Text = ""
        LabelHostName.Text = ""
        LabelUserName.Text = ""

        ' StartMode True makes Timer2_Tick clear every DoneFlag after loading, so at program start
        ' every pattern counts as not yet run.
        StartMode = True

        ' Loading the patterns is put off until Timer2 fires about a second after Load.
        Me.Timer2.Interval = 1000
        Me.Timer2.Enabled = True

    End Sub

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        Dim i As Integer
        Dim j As Integer
        Dim NetCount As Integer

        ' Timer2 is disabled first, which makes this a one-shot handler.
        Timer2.Enabled = False

        LineHeight = myFont.Height
        DispLines = Me.PictureBox1.Height / LineHeight
        ' PictureBox1 is set to DispLines rows of LineHeight. Panel3 (4 px taller), the scroll bar
        ' and the form (toolstrip plus 80 px) are then sized from it.
        Me.PictureBox1.Height = LineHeight * DispLines
        Me.Panel3.Height = Me.PictureBox1.Height + 4
        Me.VScrollBar1.Height = PictureBox1.Height
        Me.Height = Me.PictureBox1.Height + Me.ToolStrip1.Height + 80

        BackupNo = 0
        ' BackupNo is reset and PatternData emptied before the load, so a missing pattern file
        ' leaves an empty list instead of the previous one.
        ReDim PatternData(0)
        If My.Computer.FileSystem.FileExists(PatternFileName) Then
            ReadPattern()
        End If

        ' FTP settings are needed only when at least one pattern is of type "net", so the count
        ' decides whether the check below runs.
        NetCount = 0
        For i = 0 To BackupNo - 1
            If PatternData(i).Type = "net" Then
                NetCount += 1
            End If
        Next

        If NetCount > 0 Then
            ' Fallback chain: if FTPcounts is 0, the ini is read again. If it is still 0, the ini
            ' is restored from AutoBackup.txt and read once more, and only then is the user
            ' warned.
            If FTPcounts = 0 Then
                ReadIniFile()

                If FTPcounts = 0 Then
                    ReadAutoBackup()
                    ReadIniFile()
                    If FTPcounts = 0 Then
                        MsgBox("ネットワークアドレスがありません。", MsgBoxStyle.Exclamation)
                    End If
                End If
            End If
        End If

        ' This must come after the restore above. Run earlier, it would overwrite AutoBackup.txt
        ' with the current ini before ReadAutoBackup could use the copy.
        Call AutoBackup()

        ' Only a start from Load clears the flags. A reload from the context menu leaves them as
        ' ReadPattern set them.
        If StartMode = True Then
            For j = 0 To BackupNo - 1
                PatternData(j).DoneFlag = 0
            Next
        End If

        Call DisplayPattern()
        Me.ButtonRefferLog.Focus()

        ' The first tick comes after 1000 ms; each tick then sets its own interval.
        Timer1.Interval = 1000
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Scheduler tick. It finds the due patterns, runs each one with one retry, writes the error,
    ''' log and ignored-file outputs, and redraws the list. Logging outputs are written only when
    ''' something was due.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim Days As Integer
        Dim Today As Date = DateTime.Now

        Dim ii As Integer

        Dim SHour As String
        Dim SMin As String

        Dim PNo As Integer
        Dim ResultString As String

        Dim m As Integer
        Dim PaturnNo() As Integer
        Dim LogStart() As Integer
        Dim LogEnd() As Integer

        Dim myStreamWrite As System.IO.TextWriter
        Dim myStreamWrite2 As System.IO.TextWriter
        Dim myStreamErrWrite As System.IO.TextWriter

        Timer1.Enabled = False

        Days = Today.DayOfWeek   '    曜日（月～日 ; 1から, 日曜は0)

        ' Hour and minute are unpadded strings, e.g. 7:05 gives "7" and "5". Under Option Strict
        ' Off they are compared with the numeric pattern fields below.
        SHour = Today.Hour.ToString
        SMin = Today.Minute.ToString

        ' This waits until the next full minute: second 45 gives 15000 ms, and second 0 gives
        ' 60000 ms. The count restarts when the timer is re-enabled at the end, so time spent
        ' copying is added to the wait.
        Timer1.Interval = (60 - Today.Second) * 1000

        ' The tick that falls in minute 0:00 clears every DoneFlag, so each pattern can run again
        ' on the new day.
        If SHour = 0 And SMin = 0 Then
            For ii = 0 To BackupNo - 1
                PatternData(ii).DoneFlag = 0
            Next
        End If

        ' PaturnNo is kept one slot longer than the number of hits, so m ends as the count. For
        ' example, due patterns 3 and 5 give PaturnNo {3, 5, 0} and m = 2.
        m = 0
        ReDim PaturnNo(0)
        For ii = 0 To BackupNo - 1
            If PatternData(ii).DoneFlag = 0 Then
                ' A day value of 127 matches any day. Otherwise the bit for today's DayOfWeek (0 =
                ' Sunday) must be set, e.g. a Monday-only pattern at 7:30 is due on a Monday tick
                ' where the hour is 7 and the minute is 30.
                If PatternData(ii).DayOfWeek = 127 _
                Or ((PatternData(ii).DayOfWeek And Sunday) <> 0 And Days = 0) _
                Or ((PatternData(ii).DayOfWeek And Monday) <> 0 And Days = 1) _
                Or ((PatternData(ii).DayOfWeek And Tuesday) <> 0 And Days = 2) _
                Or ((PatternData(ii).DayOfWeek And Wednesday) <> 0 And Days = 3) _
                Or ((PatternData(ii).DayOfWeek And Thursday) <> 0 And Days = 4) _
                Or ((PatternData(ii).DayOfWeek And Friday) <> 0 And Days = 5) _
                Or ((PatternData(ii).DayOfWeek And Saturday) <> 0 And Days = 6) Then

                    If PatternData(ii).Hour = SHour And PatternData(ii).Minute = SMin Then
                        PaturnNo(m) = ii
                        m += 1
                        ReDim Preserve PaturnNo(m)
                    End If
                End If
            End If
        Next ii

        ' When m is 0, ReDim with -1 gives empty arrays and the block below is skipped.
        ReDim LogStart(m - 1)
        ReDim LogEnd(m - 1)

        If m > 0 Then
            ' LogText and LogLines start empty for each tick in which something is due. LogStart
            ' and LogEnd record LogLines before and after each run, so LogText(LogStart) to
            ' LogText(LogEnd - 1) are that pattern's lines.
            LogLines = 0
            ReDim LogText(0)
            ' The ignored-file list is collected only in debug mode and is written to
            ' IgnoredFileName at the end of this tick.
            If DebugOut = True Then
                IgnoreNo = 0
                ReDim IgnoredFile(0)
            End If

            For ii = 0 To m - 1
                PNo = PaturnNo(ii)
                ' Each due pattern gets its own two attempts, as a run from the menu does.
                RetryCount = 0
                If PatternData(PNo).LogOutut = True Then
                    LogStart(ii) = LogLines
                Else
                    ' A pattern without logging gets 0 and 0, an empty range, so nothing of it is
                    ' written to either log file.
                    LogStart(ii) = 0
                End If

                ' Patterns of type "local" go through ExecPattern and all others through
                ' ExecNetPattern. An empty result means success; any other text is the error.
                If PatternData(PNo).Type = "local" Then
                    Do
                        ' At most two tries. If the first fails and the second succeeds, nothing
                        ' is logged. If both fail, the second message goes to ErrorLogFileName
                        ' with the pattern name.
                        ResultString = ExecPattern(PNo)
                        If ResultString = "" Then
                            Exit Do
                        End If
                        RetryCount += 1
                    Loop While RetryCount < 2

                    If ResultString <> "" Then

                        myStreamErrWrite = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                        myStreamErrWrite.WriteLine(PatternData(PNo).PatternName & " by Timer1 " & ResultString)
                        myStreamErrWrite.Close()
                    End If
                    ' DoneFlag is set even after a failure, so the pattern is not tried again
                    ' until the flags are cleared at midnight or on a restart.
                    PatternData(PNo).DoneFlag = True
                Else

                    Do
                        ResultString = ExecNetPattern(PNo)
                        If ResultString = "" Then
                            Exit Do
                        End If
                        RetryCount += 1
                    Loop While RetryCount < 2

                    If ResultString <> "" Then

                        myStreamErrWrite = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                        myStreamErrWrite.WriteLine(PatternData(PNo).PatternName & " by Timer1 " & ResultString)
                        myStreamErrWrite.Close()
                    End If
                    PatternData(PNo).DoneFlag = True
                End If
                If PatternData(PNo).LogOutut = True Then
                    LogEnd(ii) = LogLines
                Else
                    LogEnd(ii) = 0
                End If

            Next ii

            If LogLines > 0 And NoLogsFlag = False Then
                MenuShowLog.Enabled = True
            End If

            ' LogTimer True marks the log window as opened by this timer; MenuShowLog sets it to
            ' False.
            If NoLogsFlag = False And LogLines > 0 Then
                LogTimer = True
                LogForm.Show()
            End If

            If LogLines > 0 Then
                ' With no LogFileName, neither log file is written, and the warning appears unless
                ' errors are skipped.
                If LogFileName <> "" Then

                    For ii = 0 To m - 1
                        Try
                            ' The first due pattern empties this file and the later ones append,
                            ' so after the loop it holds the lines of every logging pattern.
                            myStreamWrite2 = My.Computer.FileSystem.OpenTextFileWriter(LastLogFileName, ii > 0, System.Text.Encoding.Default)
                            For PNo = LogStart(ii) To LogEnd(ii) - 1
                                myStreamWrite2.WriteLine(LogText(PNo))
                            Next
                            If PatternData(PaturnNo(ii)).LogOutut = True Then
                                ' In overwrite mode (LogAppendFlag False), only the first logging
                                ' pattern replaces LogFileName; myStreamWrite is Nothing until then,
                                ' and the later ones append.
                                myStreamWrite = My.Computer.FileSystem.OpenTextFileWriter(LogFileName, LogAppendFlag Or myStreamWrite IsNot Nothing, System.Text.Encoding.Default)
                                For PNo = LogStart(ii) To LogEnd(ii) - 1
                                    myStreamWrite.WriteLine(LogText(PNo))
                                Next
                            End If

                        Catch ex As System.Exception
                            ' An error skips the rest of this pattern's writes, and the loop goes
                            ' on with the next due pattern.
                            If SkipErrorFlag = False Then
                                System.Windows.Forms.MessageBox.Show(ex.Message, "ログファイル書込み", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
                            End If
                        Finally
                            If Not myStreamWrite2 Is Nothing Then
                                myStreamWrite2.Close()
                            End If
                            If Not myStreamWrite Is Nothing Then
                                myStreamWrite.Close()
                            End If
                        End Try
                    Next
                Else
                    If SkipErrorFlag = False Then
                        MsgBox("ログ保存ファイルが定義されていません。", MsgBoxStyle.Exclamation)
                    End If
                End If
            End If

            If DebugOut = True Then
                Try
                    ' In debug mode, IgnoredFileName is replaced each tick with the IgnoreNo
                    ' entries gathered during these runs.
                    myStreamWrite = My.Computer.FileSystem.OpenTextFileWriter(IgnoredFileName, False, System.Text.Encoding.Default)
                    For ii = 0 To IgnoreNo - 1
                        myStreamWrite.WriteLine(IgnoredFile(ii))
                    Next
                Catch ex As System.Exception
                    If SkipErrorFlag = False Then
                        System.Windows.Forms.MessageBox.Show(ex.Message, "オプションファイル書込み", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
                    End If
                Finally
                    If Not myStreamWrite Is Nothing Then
                        myStreamWrite.Close()
                    End If
                End Try
            End If
            ' The list is redrawn so the selected pattern's done or not-done label reflects the
            ' runs just made.
            Call DisplayPattern()
        End If
        ' The timer is re-enabled whether or not anything was due.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Copies the ini into AutoBackup.txt line by line, replacing the old copy. It stops at end of
    ''' file or at the first empty line, so ini lines after a blank line are not backed up.
    ''' </summary>
    Private Sub AutoBackup()
        '----< AutoBackup.txtの作成 >---------------------------------------
        Dim Filein As System.IO.TextReader
        Dim i As String

        Dim myStreamWrite As New System.IO.StreamWriter(AutoBackupFileName, False, System.Text.Encoding.Default)

        Filein = My.Computer.FileSystem.OpenTextFileReader(IniFileName, System.Text.Encoding.Default)
        Do While True
            i = Filein.ReadLine
            ' In VB a Nothing string compares equal to "", so reaching end of file also ends the
            ' loop through the second test.
            If i Is Nothing Or i = "" Then Exit Do
            myStreamWrite.WriteLine(i)
        Loop
        Filein.Close()
        myStreamWrite.Close()

    End Sub

    ''' <summary>
    ''' Restores the ini from AutoBackup.txt with the same stop at the first empty line. The backup
    ''' is opened before the ini is truncated.
    ''' </summary>
    Private Sub ReadAutoBackup()
        '----< inifileのリストア >--------------------------------------
        Dim Filein As System.IO.TextReader
        Dim i As String

        ' If AutoBackup.txt is missing, OpenTextFileReader throws here and the ini is left
        ' unchanged.
        Filein = My.Computer.FileSystem.OpenTextFileReader(AutoBackupFileName, System.Text.Encoding.Default)
        Dim myStreamWrite As System.IO.TextWriter = My.Computer.FileSystem.OpenTextFileWriter(IniFileName, False, System.Text.Encoding.Default)
        Do
            i = Filein.ReadLine
            If i Is Nothing Or i = "" Then Exit Do
            myStreamWrite.WriteLine(i)
        Loop
        Filein.Close()
        myStreamWrite.Close()

    End Sub

    ''' <summary>
    ''' Draws every pattern name into PictureBox1, one LineHeight row each, with the SelNo row drawn
    ''' white on blue. It fills the detail fields and sets the enabled state of the controls from
    ''' the selected pattern only.
    ''' </summary>
    Private Sub DisplayPattern()
        Dim g As Graphics
        Dim SLeft As Integer, [STop] As Integer
        Dim PNo As Integer

        g = PictureBox1.CreateGraphics()
        g.Clear(Color.White)

        TextSource.Text = ""
        TextTarget.Text = ""
        TextAuto.Text = ""

        ' The schedule panels start disabled and are enabled only when the selected pattern has a
        ' schedule.
        Me.Panel1.Enabled = False
        Me.Panel4.Enabled = False

        If BackupNo > 0 Then
            SLeft = 5
            [STop] = 0
            For PNo = 0 To BackupNo - 1
                If PNo = SelNo Then
                    g.FillRectangle(Brushes.Blue, 1, [STop], PictureBox1.Width - 4, LineHeight)
                    g.DrawString(PatternData(PNo).PatternName, myFont, Brushes.White, SLeft, [STop])
                    If PatternData(PNo).Type = "local" Then
                        Label8.Visible = True
                        Panel5.Visible = False
                    Else
                        Label8.Visible = False
                        Panel5.Visible = True
                    End If
                    TextSource.Text = PatternData(PNo).SourceFolder
                    TextTarget.Text = PatternData(PNo).TargetFolder

                    ' An Hour below 0 means the pattern is never run by Timer1, shown as "しない".
                    If PatternData(PNo).Hour >= 0 Then
                        TextAuto.Text = "する"
                        Me.EveryDayLabel.Enabled = False
                        Me.SunLabel.Enabled = False
                        Me.MonLabel.Enabled = False
                        Me.TueLabel.Enabled = False
                        Me.WedLabel.Enabled = False
                        Me.ThuLabel.Enabled = False
                        Me.FriLabel.Enabled = False
                        Me.SatLabel.Enabled = False

                        ' All day labels are first disabled. Then either the every-day label is
                        ' enabled for 127, or one label is enabled for each set day bit.
                        If PatternData(PNo).DayOfWeek = 127 Then
                            Me.EveryDayLabel.Enabled = True
                        Else
                            If (PatternData(PNo).DayOfWeek And Sunday) <> 0 Then
                                Me.SunLabel.Enabled = True
                            End If

                            If (PatternData(PNo).DayOfWeek And Monday) <> 0 Then
                                Me.MonLabel.Enabled = True
                            End If

                            If (PatternData(PNo).DayOfWeek And Tuesday) <> 0 Then
                                Me.TueLabel.Enabled = True
                            End If

                            If (PatternData(PNo).DayOfWeek And Wednesday) <> 0 Then
                                Me.WedLabel.Enabled = True
                            End If

                            If (PatternData(PNo).DayOfWeek And Thursday) <> 0 Then
                                Me.ThuLabel.Enabled = True
                            End If

                            If (PatternData(PNo).DayOfWeek And Friday) <> 0 Then
                                Me.FriLabel.Enabled = True
                            End If

                            If (PatternData(PNo).DayOfWeek And Saturday) <> 0 Then
                                Me.SatLabel.Enabled = True
                            End If
                        End If

                        TextHour.Text = Format(PatternData(PNo).Hour, "")
                        TextMinute.Text = Format(PatternData(PNo).Minute, "")
                        If PatternData(PNo).DoneFlag Then
                            Label5.Text = "処理済み"
                        Else
                            Label5.Text = "未処理"
                        End If

                        Me.Panel1.Enabled = True
                        Me.Panel4.Enabled = True
                    Else
                        TextAuto.Text = "しない"
                        Me.Panel1.Enabled = False
                        Me.Panel4.Enabled = False
                    End If

                    If PatternData(PNo).LogOutut = True Then
                        LogLabel.Text = "ログ保存する"
                    Else
                        LogLabel.Text = "ログ保存しない"
                    End If
                    MenuFileEdit.Enabled = True
                    MenuFileDelete.Enabled = True
                    MenuFileExec.Enabled = True
                    EditButton.Enabled = True
                    DeleteButton.Enabled = True
                    ExecButton.Enabled = True

                    MenuFilePatternUpper.Enabled = False
                    MenuFilePatternLower.Enabled = False
                    UpperButton.Enabled = False
                    LowerButton.Enabled = False

                    ' Up is enabled only below the first row and down only above the last. For
                    ' example, BackupNo 3 with SelNo 2 enables up only.
                    If SelNo >= 0 And SelNo < BackupNo Then
                        If SelNo > 0 Then
                            MenuFilePatternUpper.Enabled = True
                            UpperButton.Enabled = True
                        End If
                        If SelNo < BackupNo - 1 Then
                            MenuFilePatternLower.Enabled = True
                            LowerButton.Enabled = True
                        End If
                    End If
                Else
                    g.DrawString(PatternData(PNo).PatternName, myFont, Brushes.Black, SLeft, [STop])
                End If
                ' Rows advance by myFont.Height, the same value Timer2 stored in LineHeight.
                [STop] = [STop] + myFont.Height
            Next PNo
        End If
        g.Dispose()

        VScrollBar1.Top = 0
        ' For example, 20 patterns with DispLines 10 give 20 - 9 + 9 = 20. The bar shows only when
        ' there are more patterns than visible rows.
        VScrollBar1.Maximum = BackupNo - (DispLines - 1) + 9
        DispTop = 0
        If BackupNo > DispLines Then
            VScrollBar1.Visible = True
        Else
            VScrollBar1.Visible = False
        End If
    End Sub

    Private Sub MenuFilePattern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFilePattern.Click

        '---<<パターンの作成を選択したとき>>----------'
        Call MakePattern()

    End Sub

    Private Sub MenuFileEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileEdit.Click
        '---<<パターンの編集を選択したとき>>----------'
        Call EditPattern()
    End Sub

    Private Sub MenuFileDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileDelete.Click
        '---<<パターンの消去を選択したとき>>----------'
        Call DeletePattern()
    End Sub

    Private Sub MenuFilePatternUpper_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFilePatternUpper.Click
        '---<<パターンの上へ移動を選択時>>-----------------'
        Call DoUpper()

        ' The list is reloaded before redrawing, so the display matches the pattern file after the
        ' move.
        Call ReadPattern()
        Call DisplayPattern()
    End Sub

    Private Sub MenuFilePatternLower_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFilePatternLower.Click
        '---<<パターンの下へ移動を選択時>>-----------------'
        Call DoLower()

        Call ReadPattern()
        Call DisplayPattern()
    End Sub

    Private Sub MenuFileExec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileExec.Click

        '---<<パターンの実行を選択したとき>>----------'
        Call DoPattern()

    End Sub

    Private Sub MenuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileExit.Click

        '---<<終了を選択したとき>>-------------------'
        If MsgBox("FolderDaemonを終了します。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            ' Patterns and ini are saved before Application.Exit, and bCloseFlag marks this as an
            ' intended exit.
            Call WritePattern()                    ' パターンファイルの書込み
            Call WriteIniFile()                    ' Iniファイルの書込み
            bCloseFlag = True
            System.Windows.Forms.Application.Exit()   ' パターン実行終了
        End If
    End Sub

    ''' <summary>
    ''' Loads LastLogFileName, which holds the lines of the latest timed run, into LogText. The
    ''' array is kept one slot ahead of LogLines while reading.
    ''' </summary>
    Private Sub MenuShowLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuShowLog.Click

        '---<<ログの内容表示>>---
        Dim myStreamRead As System.IO.TextReader
        Dim Ld As String

        LogLines = 0
        ReDim LogText(0)

        Try
            myStreamRead = My.Computer.FileSystem.OpenTextFileReader(LastLogFileName, System.Text.Encoding.Default)
            Do
                Ld = myStreamRead.ReadLine()
                If Ld Is Nothing Then Exit Do
                LogText(LogLines) = Ld
                LogLines += 1
                ReDim Preserve LogText(LogLines)

            Loop

            ' An empty file is shown as "No Log Data".
            If LogLines = 0 Then
                LogLines = 1
                ReDim LogText(0)
                LogText(0) = "No Log Data"
            End If
            LogTimer = False
            LogForm.Show()

        Catch ex As System.Exception
            ' On a read error, LogLines keeps any lines read before the failure.
            System.Windows.Forms.MessageBox.Show(ex.Message, "ログファイル読込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
        Finally
            If Not myStreamRead Is Nothing Then
                myStreamRead.Close()
            End If
        End Try

        If LogLines > 0 Then
            LogTimer = False
            LogForm.Show()
        End If
    End Sub


End Class
