' Menu and button handlers for the main form: viewing and emptying the log, skip and error files,
' backing up and restoring settings, toggling options, and forwarding pattern buttons to the
' pattern routines. Each file viewer briefly replaces the shared LogText/LogLines buffer with the
' file's lines, calls LogForm.Show, and then puts the previous buffer back. Backup writes the
' pattern file and the ini file into one text file under two heading lines, and restore reads that
' same layout back before reloading settings and refreshing the menus. Each option toggle sets one
' menu pair, updates its flag and saves it at once with WriteIniFile.
Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '-----
    Private Sub MenuLogFileShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLogFileShow.Click

        ' Starts as Nothing so the Finally block can tell whether the file was ever opened before
        ' closing it.
        Dim objReader As System.IO.TextReader = Nothing
        ' The current count and array reference are kept so the running log buffer can be put back
        ' after the viewer has been shown, even when the read fails.
        Dim iSaveLogLines As Integer = LogLines
        Dim saveLogText As String()

        saveLogText = LogText
        ' Slot 0 holds the heading and LogLines counts it, so the first file line goes to index 1.
        LogLines = 1
        ReDim LogText(1)
        LogText(0) = "Log Data"

        Dim objLine As String
        Try
            objReader = My.Computer.FileSystem.OpenTextFileReader(LogFileName, System.Text.Encoding.Default)

            While (True)
                objLine = objReader.ReadLine()

                If objLine Is Nothing Then
                    Exit While
                End If

                ' Each line goes into the slot at index LogLines, and the array then grows by one
                ' so a free slot is always ready. For a two-line file, the lines land at indexes 1
                ' and 2, LogLines ends at 3 and the array spans 0 to 3 with the last slot unused.
                LogText(LogLines) = objLine
                LogLines += 1
                ReDim Preserve LogText(LogLines)
            End While
            ' A count still at 1 means the file had no lines, so the buffer shrinks to a single
            ' message line.
            If LogLines <= 1 Then
                LogLines = 1
                ReDim LogText(0)
                LogText(0) = "No Log Data"
            End If
            LogTimer = False
            LogForm.Show()

        Catch ex As Exception
            ' A read failure, such as a missing file, is only reported here, and the saved buffer
            ' is still restored below.
            MessageBox.Show(ex.Message, "ログファイル読込", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
        End Try
        ' The swapped buffer exists only while Show runs; from here on, the buffer that was in use
        ' before the click is back in place.
        LogLines = iSaveLogLines
        LogText = saveLogText
    End Sub

    '-----
    Private Sub MenuLogFileDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLogFileDelete.Click
        ' Emptying is done by deleting the file and then creating a zero-length file with the same
        ' name through a non-appending writer. An empty name skips both steps.
        If LogFileName <> "" Then
            My.Computer.FileSystem.DeleteFile(LogFileName)
            ' The writer is opened and closed straight away, so it only leaves an empty file
            ' behind.
            Dim sw = New IO.StreamWriter(LogFileName, False, System.Text.Encoding.Default)
            sw.Close()
        End If
    End Sub

    '-----
    Private Sub MenuOptionFileShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOptionFileShow.Click

        ' Same swap-read-show-restore pattern as the log viewer, applied to the skip file under
        ' its own heading.
        Dim objReader As System.IO.TextReader = Nothing
        Dim iSaveLogLines As Integer = LogLines
        Dim saveLogText As String()

        saveLogText = LogText
        LogLines = 1
        ReDim LogText(1)
        LogText(0) = "Skip File Data"

        Dim objLine As String
        Try
            objReader = My.Computer.FileSystem.OpenTextFileReader(IgnoredFileName, System.Text.Encoding.Default)

            While (True)
                objLine = objReader.ReadLine()

                If objLine Is Nothing Then
                    Exit While
                End If

                LogText(LogLines) = objLine
                LogLines += 1
                ReDim Preserve LogText(LogLines)
            End While
            ' Only the heading was stored, so the skip file was empty.
            If LogLines <= 1 Then
                LogLines = 1
                ReDim LogText(0)
                LogText(0) = "No Skip File Data"
            End If
            LogTimer = False
            LogForm.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "オプションファイル読込", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
        End Try
        LogLines = iSaveLogLines
        LogText = saveLogText
    End Sub

    '-----
    Private Sub MenuOptionFileDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOptionFileDelete.Click
        ' The skip file is emptied the same way as the log file, by deleting it and recreating it
        ' empty.
        If IgnoredFileName <> "" Then
            My.Computer.FileSystem.DeleteFile(IgnoredFileName)
            Dim sw = New IO.StreamWriter(IgnoredFileName, False, System.Text.Encoding.Default)
            sw.Close()
        End If
    End Sub

    '-----
    Private Sub MenuErrorFileShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuErrorFileShow.Click

        ' Same swap-read-show-restore pattern, applied to the error log file.
        Dim objReader As System.IO.TextReader = Nothing
        Dim iSaveLogLines As Integer = LogLines
        Dim saveLogText As String()

        saveLogText = LogText
        LogLines = 1
        ReDim LogText(1)
        LogText(0) = "Error Data"

        Dim objLine As String
        Try
            objReader = My.Computer.FileSystem.OpenTextFileReader(ErrorLogFileName, System.Text.Encoding.Default)

            While (True)
                objLine = objReader.ReadLine()

                If objLine Is Nothing Then
                    Exit While
                End If

                LogText(LogLines) = objLine
                LogLines += 1
                ReDim Preserve LogText(LogLines)
            End While
            If LogLines <= 1 Then
                LogLines = 1
                ReDim LogText(0)
                LogText(0) = "No Error Data"
            End If
            LogTimer = False
            LogForm.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラーファイル読込", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
        End Try
        LogLines = iSaveLogLines
        LogText = saveLogText
    End Sub


    '-----
    Private Sub MenuErrorFileDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuErrorFileDelete.Click
        If ErrorLogFileName <> "" Then
            My.Computer.FileSystem.DeleteFile(ErrorLogFileName)
        End If
        ' This handler recreates the error file after the name check rather than inside it.
        Dim sw = New IO.StreamWriter(ErrorLogFileName, False, System.Text.Encoding.Default)
        sw.Close()
    End Sub
    '-----
    Private Sub MenuShowDelete_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '2.014
        '----- ファイルを出力
        If LogFileName <> "" Then
            ' Opening with append set to False truncates the log file, and the single empty line
            ' becomes its only content.
            Dim outWriter As System.IO.TextWriter = Nothing
            Try
                outWriter = My.Computer.FileSystem.OpenTextFileWriter(LogFileName, False, System.Text.Encoding.Default)
                outWriter.WriteLine("")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ログファイル書込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If outWriter IsNot Nothing Then
                    outWriter.Close()
                End If
            End Try
        Else
            ' A missing log file name is reported only when error notification is on, meaning
            ' SkipErrorFlag is False.
            If SkipErrorFlag = False Then
                MsgBox("ログ保存ファイルが定義されていません。", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    '-----
    Private Sub MenuShowOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOptionFile.Click

        ' Unlike the other viewers, this one uses no heading line, so LogLines starts at 0 and the
        ' first file line lands at index 0.
        Dim objReader As System.IO.TextReader = Nothing
        Dim iSaveLogLines As Integer = LogLines
        Dim saveLogText As String()
        saveLogText = LogText
        LogLines = 0
        ReDim LogText(0)

        Dim objLine As String
        Try
            objReader = My.Computer.FileSystem.OpenTextFileReader(IgnoredFileName, System.Text.Encoding.Default)

            While (True)
                objLine = objReader.ReadLine()

                If objLine Is Nothing Then
                    Exit While
                End If

                LogText(LogLines) = objLine
                LogLines += 1
                ReDim Preserve LogText(LogLines)
            End While
            ' With no heading, LogLines stays 0 only for an empty file, shown as "No Option Data".
            If LogLines = 0 Then
                LogLines = 1
                ReDim LogText(0)
                LogText(0) = "No Option Data"
            End If
            LogTimer = False
            LogForm.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "オプションファイル読込", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
        End Try

        LogLines = iSaveLogLines
        LogText = saveLogText
    End Sub

    '-----
    Private Sub MenuSetupHost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupHost.Click

        ' Settings change only when the dialog returns OK. The working FTP address is then reset
        ' to the root address, the labels show the new host and user, and pattern creation is
        ' enabled.
        If FTPSetupDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Decryption = True
            FTP_Address = FTP_RootAddress
            LabelHostName.Text = FTP_RootAddress
            LabelUserName.Text = FTP_UserName
            MenuFilePattern.Enabled = True
            MakeButton.Enabled = True
        End If
    End Sub

    '-----
    Private Sub MenuSetupPatternBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupPatternBackup.Click

        '2.005
        Dim bakFileName As String
        ' The backup layout is a "Pattern Data" line, the pattern lines, one empty line, an
        ' "iniFile Data" line and the ini lines. The restore handler depends on exactly this
        ' order.
        Dim inReader As System.IO.TextReader = Nothing
        Dim outWriter As System.IO.TextWriter = Nothing
        Dim nextLine As String

        SaveFileDialog1.Title = "設定を保存する"
        SaveFileDialog1.Filter = "txtファイル(*.txt)|*.txt"
        SaveFileDialog1.FileName = ""
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            bakFileName = SaveFileDialog1.FileName

            '----- ファイルを出力
            Try
                ' The output is opened first and truncated, so any earlier content in the chosen
                ' file is replaced.
                outWriter = My.Computer.FileSystem.OpenTextFileWriter(bakFileName, False, System.Text.Encoding.Default)
                inReader = My.Computer.FileSystem.OpenTextFileReader(PatternFileName, System.Text.Encoding.Default)
                outWriter.WriteLine("Pattern Data")
                While (True)
                    nextLine = inReader.ReadLine()

                    ' Copying stops at the end of the file or at its first empty line, so lines
                    ' after an empty line in the source are not carried into the backup.
                    If nextLine Is Nothing Or nextLine = "" Then
                        Exit While
                    Else
                        outWriter.WriteLine(nextLine)
                    End If
                End While
                ' This empty line separates the two sections, and restore skips it before looking
                ' for the ini heading.
                outWriter.WriteLine("")
                ' The pattern reader is closed before the variable is reused for the ini file, so
                ' Finally only has to close the reader that is open last.
                inReader.Close()

                inReader = My.Computer.FileSystem.OpenTextFileReader(IniFileName, System.Text.Encoding.Default)
                outWriter.WriteLine("iniFile Data")
                While (True)
                    nextLine = inReader.ReadLine()

                    If nextLine Is Nothing Or nextLine = "" Then
                        Exit While
                    Else
                        outWriter.WriteLine(nextLine)
                    End If
                End While
                MessageBox.Show("設定を保存しました", "設定の保存")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "設定の保存", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Finally
                If inReader IsNot Nothing Then
                    inReader.Close()
                End If
                If outWriter IsNot Nothing Then
                    outWriter.Close()
                End If
            End Try
        End If
    End Sub


    '-----
    Private Sub MenuSetupPatternRecover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupPatternRecover.Click

        '2.005
        Dim bakFileName As String
        Dim inReader As System.IO.TextReader = Nothing
        Dim outWriter As System.IO.TextWriter = Nothing
        Dim nextLine As String

        OpenFileDialog1.Title = "設定を復元する"
        OpenFileDialog1.Filter = "txtファイル(*.txt)|*.txt"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            bakFileName = OpenFileDialog1.FileName

            '----- ファイルを出力
            Try
                ' The first line must be exactly "Pattern Data". Otherwise the restore stops
                ' before any settings file is overwritten, and the reload steps at the end of this
                ' handler are skipped as well.
                inReader = My.Computer.FileSystem.OpenTextFileReader(bakFileName, System.Text.Encoding.Default)
                nextLine = inReader.ReadLine()
                If nextLine <> "Pattern Data" Then
                    MessageBox.Show("不正なバックアップファイルです。", "設定の復元", MessageBoxButtons.OK)
                    inReader.Close()
                    Exit Sub
                End If
                ' The pattern file is truncated and refilled with backup lines up to the first
                ' empty line or the end of the file.
                outWriter = My.Computer.FileSystem.OpenTextFileWriter(PatternFileName, False, System.Text.Encoding.Default)
                While (True)
                    nextLine = inReader.ReadLine()

                    If nextLine Is Nothing Or nextLine = "" Then
                        Exit While
                    Else
                        outWriter.WriteLine(nextLine)
                    End If
                End While
                ' Closed here so the variable can be reused for the ini file. The Finally block
                ' then only closes whatever writer is still assigned.
                outWriter.Close()

                ' Empty lines are skipped until a non-empty line or the end of the file. A backup
                ' made by this form has exactly one such empty line before the ini heading.
                While (True)
                    nextLine = inReader.ReadLine()

                    If nextLine Is Nothing OrElse nextLine <> "" Then
                        Exit While
                    End If
                End While
                ' At this point the pattern file has already been rewritten, so a bad ini heading
                ' leaves the restored patterns in place next to the old ini file.
                If nextLine <> "iniFile Data" Then
                    MessageBox.Show("不正なバックアップファイルです。", "設定の復元", MessageBoxButtons.OK)
                    inReader.Close()
                    Exit Sub
                End If
                ' The ini file is overwritten with the lines of the second section, again up to
                ' the first empty line.
                outWriter = My.Computer.FileSystem.OpenTextFileWriter(IniFileName, False, System.Text.Encoding.Default)
                While (True)
                    nextLine = inReader.ReadLine()

                    If nextLine Is Nothing Or nextLine = "" Then
                        Exit While
                    Else
                        outWriter.WriteLine(nextLine)
                    End If
                End While
                outWriter.Close()
                inReader.Close()
                MessageBox.Show("設定を復元しました", "設定の復元")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "設定の復元", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Finally
                If inReader IsNot Nothing Then
                    inReader.Close()
                End If
                If outWriter IsNot Nothing Then
                    outWriter.Close()
                End If
            End Try
        End If
        ' This reload runs whenever the handler gets this far, including after a cancelled dialog
        ' or a caught exception, so the form is rebuilt from whatever the files now hold.
        ReadIniFile()

        ' The pattern array is emptied to one slot and the count reset to zero before ReadPattern
        ' refills them. BackupNo is then used as the number of loaded entries.
        BackupNo = 0
        ReDim PatternData(0)

        If My.Computer.FileSystem.FileExists(PatternFileName) Then
            ReadPattern()
        End If
        ' Every restored entry gets its DoneFlag cleared, and WritePattern saves the cleared
        ' state.
        For i As Integer = 0 To BackupNo - 1
            PatternData(i).DoneFlag = False
        Next
        WritePattern()

        '-----
        If NoDispForm Then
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
        TextLogFile.Text = LogFileName
        LogLabel.Text = ""
        ' CheckBox1 shows the inverse of LogAll, so it is checked when LogAll is False.
        If LogAll = True Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If
        CheckBox2.Checked = NoLogsFlag
        ' The patterns are read again before DisplayPattern so the list reflects the file as saved
        ' by WritePattern above.
        ReadPattern()
        DisplayPattern()
    End Sub


    '-----
    Private Sub MenuSetupLogTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupLogTimer.Click

        ' Timer settings are saved only when the dialog is confirmed with OK. Cancel leaves the
        ' ini file untouched.
        If LogTimerDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            WriteIniFile()
        End If
    End Sub

    '-----
    Private Sub MenuSetupExecDispYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupExecDispYes.Click
        ' Each option handler checks its own item, unchecks its partner, sets the matching flag
        ' and saves straight away, so the ini file always matches the menu state.
        MenuSetupExecDispYes.Checked = True
        MenuSetupExecDispNo.Checked = False
        NoDispForm = False

        WriteIniFile()
    End Sub

    Private Sub MenuSetupExecDispNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupExecDispNo.Click
        MenuSetupExecDispYes.Checked = False
        MenuSetupExecDispNo.Checked = True
        NoDispForm = True

        WriteIniFile()
    End Sub

    '-----
    Private Sub MenuSetupLogFileOverWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupLogFileOverWrite.Click

        ' Overwrite and append are kept exclusive through LogAppendFlag, which is False for
        ' overwrite.
        MenuSetupLogFileOverWrite.Checked = True
        MenuSetupLogFileAppend.Checked = False
        LogAppendFlag = False

        WriteIniFile()
    End Sub

    '-----
    Private Sub MenuSetupLogFileAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupLogFileAppend.Click
        MenuSetupLogFileOverWrite.Checked = False
        MenuSetupLogFileAppend.Checked = True
        LogAppendFlag = True

        WriteIniFile()
    End Sub

    '-----
    Private Sub MenuErrorNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuErrorNotify.Click
        ' Notify means SkipErrorFlag is False. The empty-log handler above reads this flag to
        ' decide whether to warn.
        MenuErrorNotify.Checked = True
        MenuErrorSkip.Checked = False
        SkipErrorFlag = False

        WriteIniFile()
    End Sub

    '-----
    Private Sub MenuErrorSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuErrorSkip.Click
        MenuErrorNotify.Checked = False
        MenuErrorSkip.Checked = True
        SkipErrorFlag = True

        WriteIniFile()
    End Sub

    '-----
    Private Sub MenuSetupOptionYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupOptionYes.Click
        ' DebugOut is the flag behind the Yes/No option pair.
        DebugOut = True
        MenuSetupOptionYes.Checked = True
        MenuSetupOptionNo.Checked = False

        WriteIniFile()
    End Sub

    '-----
    Private Sub MenuSetupOptionNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetupOptionNo.Click
        DebugOut = False
        MenuSetupOptionYes.Checked = False
        MenuSetupOptionNo.Checked = True

        WriteIniFile()
    End Sub

    '-----
    Private Sub MenuHelpHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHelpHelp.Click

        ' The help page is given as a relative path under a Help folder.
        Help.ShowHelp(Me, "Help\help.html")
    End Sub

    '-----
    Private Sub MenuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHelpAbout.Click
        MsgBox(My.Application.Info.Title & " " & Format(MajorVersion) & "." & Format(MinorVersion) & "." & Format(EditionNo) & "." & Format(RevisionNo))
    End Sub


    '-----
    Private Sub MakeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeButton.Click

        MakePattern()
    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        EditPattern()

    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeletePattern()

    End Sub


    '-----
    Private Sub ExecButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecButton.Click
        DoPattern()
    End Sub

    '-----
    Private Sub UpperButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpperButton.Click

        ' After DoUpper, the patterns are read again and redisplayed so the list shows the changed
        ' data.
        DoUpper()
        ReadPattern()
        DisplayPattern()

    End Sub

    '-----
    Private Sub LowerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowerButton.Click

        ' Same as the upper button, using DoLower before rereading and redisplaying.
        DoLower()
        ReadPattern()
        DisplayPattern()
    End Sub


End Class
