' Runs one backup pattern, copying a folder tree from a remote host set up in the FTP list into a
' local target folder. ExecNetPattern looks up credentials for the source root and appends header
' lines to LogText. It then calls GetNetFolderTree, which recursively fills NetFolders with each
' level's files followed by its folders. After checking the target, it walks NetFolders once: a
' folder entry switches the current source and target paths, and each later file is downloaded if
' it is missing locally or newer remotely. CheckType chooses text or binary transfer, and
' IsUnderFolder keeps every destination inside the pattern's target.
Imports System.IO
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------
    Public Function ExecNetPattern(ByVal PatNo As Integer) As String
        ' Because Or evaluates both sides, both conditions are always tested. The return value is
        ' the run's result: an empty string means success and any other text is the error shown to
        ' the caller.
        If FTPcounts = 0 Or Decryption = False Then
            MsgBox("FTPホストを設定してください。", MsgBoxStyle.Exclamation)
            Return ("FTPホストを設定してください")
        End If

        ' Cleared here so that a stop request left over from an earlier run does not end this run
        ' at its first entry. The flag is checked after each entry in the copy loop.
        SuspendFlag = False
        Dim SourceFolder As String = PatternData(PatNo).SourceFolder
        Dim TargetFolder As String = PatternData(PatNo).TargetFolder
        Dim Counts As Integer = 0
        ' These form-level counters feed the summary line written at the end, so they must start
        ' at zero for each pattern.
        FolderNo = 0 : UpDateNo = 0 : SkipNo = 0 : CopyNo = 0
        ' The time is converted to text once and reused as the stamp on every log and error line
        ' of this run.
        Dim CurrNowTime As String = Date.Now
        'SourceFolderに接続出来るRootアドレスが記録されているかを確認する
        '記録されていない場合はFTPリストを検索する。
        Dim SrcWithoutFolder As String = GetBefore(SourceFolder, "/")
        ' Credentials are looked up again only when the root differs from the one used last. If
        ' several entries match, the last one wins. If none match, no host is kept and the user
        ' name stays empty.
        If FTP_RootAddress <> SrcWithoutFolder Then
            FTP_RootAddress = "" : FTP_UserName = "" : FTP_Password = ""
            'SourceFolderのRootアドレスの情報がリストに登録されている場合を検索する・
            For ii As Integer = 0 To FTPcounts - 1
                If FTP_Info(ii).RootAddress = SrcWithoutFolder Then
                    FTP_RootAddress = SrcWithoutFolder
                    FTP_UserName = FTP_Info(ii).UserName
                    FTP_Password = FTP_Info(ii).PassWord
                End If
            Next
        End If
        '    Log記録
        ReDim Preserve LogText(LogLines)
        LogText(LogLines) = PatternData(PatNo).PatternName
        LogLines += 1
        ReDim Preserve LogText(LogLines)
        LogText(LogLines) = SourceFolder & " → " & TargetFolder
        LogLines += 1
        ReDim Preserve LogText(LogLines)
        LogText(LogLines) = "Execution at " & CurrNowTime
        LogLines += 1
        NetFolderCount = 0
        ' The flat entry list restarts with one empty slot. GetNetFolderTree writes at index
        ' NetFolderCount and then grows the array, so there is always a spare slot at the end.
        ReDim NetFolders(0)

        ' NoDispForm only decides whether the progress form is shown. Its labels and progress bar
        ' are still set below either way.
        If NoDispForm = False Then
            DispForm.Show()
            DispForm.Text = "FolderDaemon  " & PatternData(PatNo).PatternName
        End If
        LabelHostName.Text = FTP_RootAddress
        LabelUserName.Text = FTP_UserName
        FTP_Address = SourceFolder

        'ソースフォルダのRootが登録されていない場合
        'ログファイルに "バックアップ元のホストがありません。"を書き出し
        '処理を終了する。
        If FTP_UserName = "" Then
            Dim errWriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
            errWriter.WriteLine(CurrNowTime & " " & PatternData(PatNo).PatternName & " バックアップ先のホストがありません。")
            errWriter.Close()

            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "バックアップ元のホストがありません。"
            LogLines += 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "-------------- Error" & CurrNowTime & " ----------------"
            LogLines += 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = ""
            LogLines += 1
            If SkipErrorFlag = False Then
                MessageBox.Show("バックアップ元のフォルダがありません。", PatternData(PatNo).PatternName & " エラー")
            End If
            DispForm.Close()
            Return ("バックアップ元のホストがありません")
        End If
        DispForm.Label2.Text = "バックアップ元情報収集"
        DispForm.Label3.Text = PatternData(PatNo).SourceFolder
        DispForm.Label1.Text = "" : Application.DoEvents()
        ' ProgVal and the bar restart at zero for the listing phase, and again after it, because
        ' the copy loop computes progress from scratch.
        DispForm.ProgressBar1.Value = 0 : ProgVal = 0

        ' On failure, the text returned is whatever ErrMsg holds at that moment.
        If Not Me.GetNetFolderTree(SourceFolder, 0) Then
            DispForm.Close()
            Return (ErrMsg)
        End If

        CurrentCounts = 0 : DispForm.ProgressBar1.Value = 0
        'ソースフォルダがなければ
        'ログファイルに "バックアップ元のフォルダがありません。"を書き出し
        '処理を終了する。
        If NetFolderCount = 0 Then
            Dim errWriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
            errWriter.WriteLine(CurrNowTime & " " & PatternData(PatNo).PatternName & " バックアップ元のフォルダがありません。")
            errWriter.Close()

            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "バックアップ元のフォルダがありません。"
            LogLines += 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "-------------- Error" & CurrNowTime & " ----------------"
            LogLines += 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = ""
            LogLines += 1
            If SkipErrorFlag = False Then
                MessageBox.Show("バックアップ元のフォルダがありません。", PatternData(PatNo).PatternName & " エラー")
            End If
            DispForm.Close()
            Return ("バックアップ元のフォルダがありません")
        End If

        'バックアップ先のドライブ名が存在しない場合、
        'ログファイルに "バックアップ先のドライブがありません。"を書き出し
        '処理を終了する。
        If Not My.Computer.FileSystem.DirectoryExists(GetBefore(TargetFolder, "\")) Then
            Dim errWriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
            errWriter.WriteLine(CurrNowTime & " " & PatternData(PatNo).PatternName & " バックアップ先のドライブがありません。")
            errWriter.Close()

            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "バックアップ先のドライブがありません。"
            LogLines += 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "-------------- Error" & CurrNowTime & " ----------------"
            LogLines += 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = ""
            LogLines += 1
            If SkipErrorFlag = False Then
                MessageBox.Show("バックアップ先のドライブがありません。", "パターン " & PatternData(PatNo).PatternName & " エラー")
            End If

            DispForm.Close()
            Return ("バックアップ先のドライブがありません")
        End If
        '-------------------------------------------------------------------------
        If NetFolderCount > 0 Then
            'バックアップ先のフォルダ名 (TargetFolder)が存在しない場合は、新しく作る
            '新しく作れない場合は
            'ログファイルに "バックアップ先のフォルダが作れません。"を書き出し
            '処理を終了する。
            If My.Computer.FileSystem.DirectoryExists(PatternData(PatNo).TargetFolder) = False Then
                Try
                    My.Computer.FileSystem.CreateDirectory(PatternData(PatNo).TargetFolder)

                Catch ex As Exception
                    Dim errWriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                    errWriter.WriteLine(CurrNowTime & " " & PatternData(PatNo).PatternName & " バックアップ先のフォルダが作れません。")
                    errWriter.Close()

                    ReDim Preserve LogText(LogLines)
                    LogText(LogLines) = "バックアップ先のフォルダが作れません。"
                    LogLines += 1
                    ReDim Preserve LogText(LogLines)
                    LogText(LogLines) = "-------------- Error" & CurrNowTime & " ----------------"
                    LogLines += 1
                    ReDim Preserve LogText(LogLines)
                    LogText(LogLines) = ""
                    LogLines += 1
                    If SkipErrorFlag = False Then
                        MessageBox.Show("バックアップ先のフォルダが作れません。", PatternData(PatNo).PatternName & " エラー")
                    End If

                    DispForm.Close()
                    Return ("バックアップ先のフォルダが作れません")
                End Try
            End If
            Dim Src As String, fName As String, NowTime As String, UpdateTime As DateTime
            Dim Dest As String, BackupDate As DateTime
            For ii As Integer = 0 To NetFolderCount - 1
                DispForm.Label1.Text = NetFolders(ii).Name
                DispForm.Label2.Text = "ファイル確認中  " & Format(ii) & "/" & Format(NetFolderCount)
                ' A Size of -1 marks a folder entry. Because GetNetFolderTree places each folder
                ' directly before its own files, switching SourceFolder and TargetFolder here
                ' makes every following file use that folder's paths. Root-level files come first
                ' and keep the pattern's own paths. A folder entry does no copying and creates no
                ' local directory itself.
                If NetFolders(ii).Size = -1 Then
                    FolderNo += 1
                    SourceFolder = NetFolders(ii).Folder & "/" & NetFolders(ii).Name
                    ' Example: pattern source "host/data" with target "D:\bak" and entry
                    ' "host/data/sub". Replace gives "D:\bak/sub", and the slash swap then gives
                    ' "D:\bak\sub".
                    TargetFolder = SourceFolder.Replace(PatternData(PatNo).SourceFolder, PatternData(PatNo).TargetFolder).Replace("/", "\")
                    DispForm.Label2.Text = "フォルダ転送中  " & Format(ii) & "/" & Format(NetFolderCount)
                    DispForm.Label3.Text = SourceFolder : Application.DoEvents()
                Else
                    fName = NetFolders(ii).Name
                    Src = SourceFolder & "/" & fName
                    NowTime = GetTimeStump(Src)
                    ' Date.Parse needs text the current culture can read. A failure here is not
                    ' caught inside this method.
                    UpdateTime = Date.Parse(NowTime)

                    Dest = TargetFolder & "\" & fName
                    'バックアップ先のファイルが存在するか
                    'バックアップファイルのフォルダが存在しない場合は作成する
                    If Not IsUnderFolder(PatternData(PatNo).TargetFolder, Dest) Then
                        Dim errWriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                        errWriter.WriteLine(CurrNowTime & " " & PatternData(PatNo).PatternName & " 複写　" & Src & "  コピーが作れません。")
                        errWriter.Close()

                        ReDim Preserve LogText(LogLines)
                        LogText(LogLines) = "複写　" & Src & "  コピーが作れません。"
                        LogLines += 1
                        If SkipErrorFlag = False Then
                            MessageBox.Show("複写　" & Src & "  コピーが作れません。", PatternData(PatNo).PatternName & " エラー")
                        End If
                    ElseIf My.Computer.FileSystem.FileExists(Dest) Then
                        'バックアップ先の当該ファイルが存在する場合
                        'タイムスタンプが同じかをチェックする
                        'バックアップファイルのタイムスタンプを得る
                        Dim FileW As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(Dest)
                        ' LastWriteTime goes through text and back, so it is compared at the
                        ' precision the default date text keeps.
                        Dim BackupTime As String = FileW.LastWriteTime
                        BackupDate = Date.Parse(BackupTime)

                        Dim wsp As System.TimeSpan = UpdateTime - BackupDate
                        ' Assigning the Double to an Integer rounds it. For example, a remote time
                        ' of 10:00:05 against a local time of 10:00:02 gives 3, which is more than
                        ' 2, so the file is copied. A gap of 2.4 seconds rounds to 2 and the file
                        ' is skipped. A local file newer than the remote one gives a negative
                        ' value and is also skipped.
                        Dim timeDiff As Integer = wsp.TotalSeconds
                        'タイムスタンプが異なる場合は上書きコピーする
                        If timeDiff > 2 Then
                            DispForm.Label1.Text = NetFolders(ii).Name
                            ' The transfer mode is chosen from the destination name's extension;
                            ' see CheckType.
                            Dim rtFile As String = CheckType(Dest)
                            Try
                                If rtFile = "text" Then
                                    DispForm.Label2.Text = "ファイル転送中  " & Format(ii) & "/" & Format(NetFolderCount) & "   (ASCIIモード)"
                                    Call HostFileDownload(Src, Dest, "text")
                                Else
                                    DispForm.Label2.Text = "ファイル転送中  " & Format(ii) & "/" & Format(NetFolderCount) & "   (BINARYモード)"
                                    Call HostFileDownload(Src, Dest, "bin")
                                End If
                                ' Stamping the local copy with the remote time makes the next
                                ' run's difference come out near zero, so an unchanged file is not
                                ' downloaded again.
                                FileW.LastWriteTime = UpdateTime
                                ReDim Preserve LogText(LogLines)
                                LogText(LogLines) = "更新　" & Src & "  " & NowTime
                                LogLines += 1
                                ' Counts tracks the lines logged for files. A skip adds to it only
                                ' when LogAll writes a line for that skip.
                                Counts += 1 : UpDateNo += 1
                            Catch
                                Dim errWriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                                errWriter.WriteLine(CurrNowTime & " " & PatternData(PatNo).PatternName & " 更新　" & Src & "  コピーが作れません。")
                                errWriter.Close()

                                ReDim Preserve LogText(LogLines)
                                LogText(LogLines) = "更新　" & Src & "  コピーが作れません。"
                                LogLines += 1
                                If SkipErrorFlag = False Then
                                    MessageBox.Show("更新　" & Src & "  コピーが作れません。", PatternData(PatNo).PatternName & " エラー")
                                End If
                            End Try
                        Else
                            SkipNo += 1
                            If LogAll Then
                                ReDim Preserve LogText(LogLines)
                                LogText(LogLines) = "スキップ　" & Src & "  " & NowTime
                                LogLines += 1
                                Counts += 1
                            End If
                        End If
                    Else
                        ' Folder entries create no local directories, so a file's parent folder is
                        ' made here on demand. A remote folder with no files therefore gets no
                        ' local copy.
                        Dim DestFolder As String = GetFolderName(Dest)
                        'ファイルのフォルダが存在しない場合、フォルダを作る
                        If My.Computer.FileSystem.DirectoryExists(DestFolder) = False Then My.Computer.FileSystem.CreateDirectory(DestFolder)

                        DispForm.Label1.Text = NetFolders(ii).Name
                        Dim rtFile As String = CheckType(Dest)
                        Try
                            If rtFile = "text" Then
                                DispForm.Label2.Text = "ファイル転送中  " & Format(ii) & "/" & Format(NetFolderCount) & "   (ASCIIモード)"
                                Call HostFileDownload(Src, Dest, "text")
                            Else
                                DispForm.Label2.Text = "ファイル転送中  " & Format(ii) & "/" & Format(NetFolderCount) & "   (BINARYモード)"
                                Call HostFileDownload(Src, Dest, "bin")
                            End If
                            ' The FileInfo is read only after the download, because the file did
                            ' not exist before it.
                            Dim FileW As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(Dest)
                            FileW.LastWriteTime = UpdateTime
                            ReDim Preserve LogText(LogLines)
                            LogText(LogLines) = "複写　" & Src & "  " & NowTime
                            LogLines += 1
                            Counts += 1 : CopyNo += 1
                        Catch
                            Dim errWriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                            errWriter.WriteLine(CurrNowTime & " " & PatternData(PatNo).PatternName & " 複写　" & Src & "  コピーが作れません。")
                            errWriter.Close()

                            ReDim Preserve LogText(LogLines)
                            LogText(LogLines) = "複写　" & Src & "  コピーが作れません。"
                            LogLines += 1
                            If SkipErrorFlag = False Then
                                MessageBox.Show("複写　" & Src & "  コピーが作れません。", PatternData(PatNo).PatternName & " エラー")
                            End If
                        End Try
                    End If

                End If
                CurrentCounts += 1
                ' Example: 3 of 12 entries done with a Maximum of 100 gives Int(25) = 25. The
                ' clamp keeps the value within the bar's range in case the result goes past
                ' Maximum.
                ProgVal = Int(CurrentCounts / NetFolderCount * DispForm.ProgressBar1.Maximum)
                If ProgVal > DispForm.ProgressBar1.Maximum Then ProgVal = DispForm.ProgressBar1.Maximum
                DispForm.ProgressBar1.Value = ProgVal : Application.DoEvents()
                ' DoEvents above lets other events run, so a stop request made during it is seen
                ' here. Jumping to the label skips the remaining entries but still writes the
                ' summary lines.
                If SuspendFlag Then
                    GoTo BreaklLoop
                End If
            Next
        End If
BreaklLoop:
        ' This happens when nothing was copied or updated and no skip was logged.
        If Counts = 0 Then
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = PatternData(PatNo).SourceFolder & "の更新はありません。"
            LogLines += 1
        End If
        Application.DoEvents()
        ReDim Preserve LogText(LogLines)
        ' Total is NetFolderCount, which counts folder entries as well as file entries.
        LogText(LogLines) = "Total = " & Format(NetFolderCount) & "  Folders = " & _
        Format(FolderNo) & "  Update Files= " & Format(UpDateNo) & "  Copy Files= " & _
        Format(CopyNo) & "  Skip Files = " & Format(SkipNo)
        LogLines += 1
        ReDim Preserve LogText(LogLines)
        LogText(LogLines) = "----------------- " & CurrNowTime & " --------------------"
        LogLines += 1
        ReDim Preserve LogText(LogLines)
        LogText(LogLines) = ""
        LogLines += 1
        DispForm.Close()
        ' The empty string tells the caller the pattern finished without a fatal error. Failures
        ' on single files are only logged.
        Return ("")
    End Function
    '-------------------------------------------------------------------------
    Private Function GetNetFolderTree(ByVal ReqURL As String, ByVal layer As Integer) As Boolean
        ' The listing text for ReqURL comes from HostFolderDownload. An empty result for the
        ' folder at any depth makes the whole walk return False at once.
        Dim st As String = HostFolderDownload(ReqURL)
        If st <> "" Then
            ' SetNetFolderList turns the listing into entries. Folders carry Size -1 and files a
            ' size of 0 or more.
            Dim FAry() As FolderType = SetNetFolderList(ReqURL, st, False, layer)

            ' The first pass appends only the files of this level, so they come right after the
            ' folder entry that led here.
            For ii As Integer = 0 To FAry.Length - 1
                If FAry(ii).Size >= 0 Then
                    NetFolders(NetFolderCount) = FAry(ii)
                    NetFolderCount += 1
                    ReDim Preserve NetFolders(NetFolderCount)
                End If
            Next

            ' The second pass appends each folder and then recurses into it before moving to the
            ' next one. The result is depth-first: root files, folder A, A's files, A's subfolders
            ' and their contents, then folder B. ExecNetPattern relies on this order.
            For ii As Integer = 0 To FAry.Length - 1
                If FAry(ii).Size = -1 Then
                    NetFolders(NetFolderCount) = FAry(ii)
                    NetFolderCount += 1 : ReDim Preserve NetFolders(NetFolderCount)
                    ' The child's URL is the entry's parent folder joined to its name with "/", in
                    ' the same form ExecNetPattern uses for its source paths.
                    st = FAry(ii).Folder & "/" & FAry(ii).Name
                    If Not GetNetFolderTree(st, layer + 1) Then
                        Return (False)
                    End If
                End If
            Next
            Return (True)
        Else
            Return (False)
        End If
    End Function
    '------------------------------------------------------------------------
    Private Function IsUnderFolder(ByVal BaseFolder As String, ByVal FilePath As String) As Boolean
        Try
            ' The appended separator stops a sibling such as "D:\bak2\x" from counting as under
            ' "D:\bak". GetFullPath resolves ".." first, so a name that climbs out of the base is
            ' rejected. GetFullPath may keep alternate separators (Mono keeps the backslashes of
            ' "C:\bak"), so both paths are given the main separator before the comparison.
            Dim basePath As String = Path.GetFullPath(BaseFolder).Replace(Path.AltDirectorySeparatorChar, Path.DirectorySeparatorChar).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim fullPath As String = Path.GetFullPath(FilePath).Replace(Path.AltDirectorySeparatorChar, Path.DirectorySeparatorChar)
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
    '------------------------------------------------------------------------
    Private Function CheckType(ByVal fName As String) As String
        ' Text mode is chosen only when the part GetFollowLast returns after "." exactly equals an
        ' item of Extension. Every other name, including one with no match, is transferred as
        ' binary.
        Dim Extentc As String = GetFollowLast(fName, ".")
        Dim reString As String = "bin"
        For ii As Integer = 0 To Extension.Length - 1
            If Extentc = Extension(ii) Then
                reString = "text"
                Exit For
            End If
        Next
        Return (reString)
    End Function

    '----------------------------------------------------------------------------------------
    Private Sub ButtonRefferLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonRefferLog.Click

        ' A confirmed choice replaces LogFileName, shows it in the text box and saves it to the
        ' settings file at once. Cancelling the dialog changes nothing.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LogFileName = SaveFileDialog1.FileName
            TextLogFile.Text = LogFileName

            WriteIniFile()
        End If
    End Sub
    '----------------------------------------------------------------------------------------
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' Redraws the pattern-name list starting at the scrolled-to index DispTop, placing each
        ' name myFont.Height below the previous one. Names beyond the box's height are drawn but
        ' fall outside it.
        DispTop = e.NewValue
        Dim g As Graphics
        ' Drawing goes straight onto the box through CreateGraphics and is released with Dispose
        ' at the end.
        g = PictureBox1.CreateGraphics
        g.Clear(Color.White)
        Dim Y_Spac As Integer = 0
        Dim X_Spac As Integer = 5
        For ii As Integer = DispTop To BackupNo - 1

            g.DrawString(PatternData(ii).PatternName, myFont, Brushes.Black, X_Spac, Y_Spac)

            Y_Spac += myFont.Height
        Next
        g.Dispose()
    End Sub
End Class
