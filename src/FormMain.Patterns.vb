' Keeps a list of backup patterns in the shared PatternData array, with BackupNo as the count of
' used rows, and saves that list to a comma-separated pattern file. The add, edit and delete
' actions change the array, save it with WritePattern, then always reload it with ReadPattern and
' redraw it with DisplayPattern, so the screen shows what the file holds. SelNo picks the row that
' editing, deleting, running and moving up act on, and PatternDefine carries one row to and from
' MakePatternDialog. Running a pattern calls ExecPattern or ExecNetPattern, retries once on
' failure, then writes the collected log lines and ignored-file lines to their files.
Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "メニュー処理"
    ''' <summary>
    ''' Rebuilds PatternData from the file and keeps one spare row past the last record, so the
    ''' array always has BackupNo + 1 slots. The field count picks the layout. With 11 fields every
    ''' value is read. With 10 fields LogOutut is missing and is set to True. With 7 fields there is
    ''' no day field, so Hour and Minute come from csv(4) and csv(5). With 6 fields there is also no
    ''' type, so it becomes "local". A line with any other field count, or with an empty first
    ''' field, is skipped.
    ''' </summary>
    Private Sub ReadPattern()
        '初期化
        If PatternFileName <> "" Then
            ' Declared outside the Try so that Finally can close it, and still Nothing if opening
            ' the file fails.
            Dim reader As TextReader
            Try
                reader = My.Computer.FileSystem.OpenTextFileReader(PatternFileName, System.Text.Encoding.Default)
                BackupNo = 0
                ReDim PatternData(0)
                Dim line As String
                While True
                    line = reader.ReadLine
                    ' Reading stops at the first blank line as well as at the end of the file, so
                    ' any records after a blank line are never loaded.
                    If line Is Nothing Or line = "" Then Exit While
                    line = DelSpace(line, False)
                    Dim csv() As String = line.Split(","c)
                    If csv.Length = 11 Then 'net and local 
                        If csv(0) <> "" Then
                            PatternData(BackupNo).Type = csv(1)
                            PatternData(BackupNo).PatternName = csv(0)
                            PatternData(BackupNo).SourceFolder = csv(2)
                            PatternData(BackupNo).TargetFolder = csv(3)
                            PatternData(BackupNo).DayOfWeek = csv(4)
                            PatternData(BackupNo).Hour = csv(5)
                            PatternData(BackupNo).Minute = csv(6)
                            ' Only the exact text "False" clears the flag. Any other value,
                            ' including "false" or an empty field, sets it to True.
                            If csv(7) = "False" Then
                                PatternData(BackupNo).DoneFlag = False
                            Else
                                PatternData(BackupNo).DoneFlag = True
                            End If
                            PatternData(BackupNo).RootAddress = csv(8)
                            PatternData(BackupNo).UserName = csv(9)
                            If csv(10) = "False" Then : PatternData(BackupNo).LogOutut = False : Else : PatternData(BackupNo).LogOutut = True : End If
                            BackupNo += 1 : ReDim Preserve PatternData(BackupNo)
                        End If
                    ElseIf csv.Length = 10 Then  '次を追加
                        If csv(0) <> "" Then
                            PatternData(BackupNo).Type = csv(1)
                            PatternData(BackupNo).PatternName = csv(0)
                            PatternData(BackupNo).SourceFolder = csv(2)
                            PatternData(BackupNo).TargetFolder = csv(3)
                            PatternData(BackupNo).DayOfWeek = csv(4)
                            PatternData(BackupNo).Hour = csv(5)
                            PatternData(BackupNo).Minute = csv(6)
                            If csv(7) = "False" Then
                                PatternData(BackupNo).DoneFlag = False
                            Else
                                PatternData(BackupNo).DoneFlag = True
                            End If
                            PatternData(BackupNo).RootAddress = csv(8)
                            PatternData(BackupNo).UserName = csv(9)
                            PatternData(BackupNo).LogOutut = True
                            BackupNo += 1 : ReDim Preserve PatternData(BackupNo)
                        End If
                    ElseIf csv.Length = 7 Then  'ver 1.0
                        If csv(0) <> "" Then
                            PatternData(BackupNo).Type = csv(1)
                            PatternData(BackupNo).PatternName = csv(0)
                            PatternData(BackupNo).SourceFolder = csv(2)
                            PatternData(BackupNo).TargetFolder = csv(3)
                            ' For example, "A,local,C:\s,D:\t,-1,0,False" gives Hour -1, so
                            ' DayOfWeek ends up 0. An Hour of 0 or more leaves it at &H7F.
                            PatternData(BackupNo).DayOfWeek = &H7F
                            PatternData(BackupNo).Hour = csv(4)
                            PatternData(BackupNo).Minute = csv(5)
                            If PatternData(BackupNo).Hour >= 0 Then
                                PatternData(BackupNo).DayOfWeek = &H7F
                            Else
                                PatternData(BackupNo).DayOfWeek = 0
                            End If
                            If csv(6) = "False" Then
                                PatternData(BackupNo).DoneFlag = False
                            Else
                                PatternData(BackupNo).DoneFlag = True
                            End If
                            PatternData(BackupNo).RootAddress = ""
                            PatternData(BackupNo).UserName = ""
                            PatternData(BackupNo).LogOutut = True
                            BackupNo += 1 : ReDim Preserve PatternData(BackupNo)
                        End If
                    ElseIf csv.Length = 6 Then  'ver 1.0
                        If csv(0) <> "" Then
                            PatternData(BackupNo).Type = "local"
                            PatternData(BackupNo).PatternName = csv(0)
                            PatternData(BackupNo).SourceFolder = csv(1)
                            PatternData(BackupNo).TargetFolder = csv(2)
                            PatternData(BackupNo).DayOfWeek = &H7F
                            PatternData(BackupNo).Hour = csv(3)
                            PatternData(BackupNo).Minute = csv(4)
                            If PatternData(BackupNo).Hour >= 0 Then
                                PatternData(BackupNo).DayOfWeek = &H7F
                            Else
                                PatternData(BackupNo).DayOfWeek = 0
                            End If
                            If csv(5) = "False" Then
                                PatternData(BackupNo).DoneFlag = False
                            Else
                                PatternData(BackupNo).DoneFlag = True
                            End If
                            PatternData(BackupNo).RootAddress = ""
                            PatternData(BackupNo).UserName = ""
                            PatternData(BackupNo).LogOutut = True
                            BackupNo += 1 : ReDim Preserve PatternData(BackupNo)
                        End If
                    End If
                End While
            Catch ex As Exception
                ' An exception whose message matches this exact text is shown as an
                ' invalid-pattern message. Any other exception shows its own message.
                If ex.Message = "インデックスが配列の境界外です。" Then
                    MessageBox.Show("バックアップパターンが不正です。", "パターンファイル読み込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(ex.Message, "パターンファイル読み込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Dim writer As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                writer.WriteLine("ReadPattern" & ex.Message)
                writer.Close()
                ' The count drops to zero, so records read before the failure no longer count as
                ' loaded. The array keeps its contents.
                BackupNo = 0
            Finally
                If Not reader Is Nothing Then reader.Close()
            End Try
        End If
    End Sub
    '
    'PatternDataから全体を書込み
    '
    Private Sub WritePattern()
        ' Writes the 11 fields in the order that ReadPattern expects for its 11-field layout, with
        ' the name first and the type second. The file is overwritten, not appended to.
        If BackupNo > 0 Then
            Dim writer As TextWriter
            Try
                writer = My.Computer.FileSystem.OpenTextFileWriter(PatternFileName, False, System.Text.Encoding.Default)
                For i As Integer = 0 To BackupNo - 1
                    writer.WriteLine(PatternData(i).PatternName & ", " & PatternData(i).Type & ", " & PatternData(i).SourceFolder & ", " & PatternData(i).TargetFolder & ", " & PatternData(i).DayOfWeek.ToString & ", " & PatternData(i).Hour.ToString & ", " & PatternData(i).Minute.ToString & ", " & PatternData(i).DoneFlag.ToString & ", " & PatternData(i).RootAddress & ", " & PatternData(i).UserName & ", " & PatternData(i).LogOutut.ToString)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "パターンファイル書込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Dim writer2 As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                writer2.WriteLine("WritePattern" & ex.Message & "パターンファイル書込み")
                writer2.Close()
            Finally
                ' Closes the writer even when a write fails partway, so the file may then hold
                ' only some of the rows.
                If Not writer Is Nothing Then writer.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The name is cleared first so the dialog opens on an empty pattern. On OK, the new row goes
    ''' into the spare slot at index BackupNo.
    ''' </summary>
    Private Sub MakePattern()
        PatternDefine.PatternName = ""
        Dim res As DialogResult = MakePatternDialog.ShowDialog
        If res = Windows.Forms.DialogResult.OK Then
            Dim g As Graphics = PictureBox1.CreateGraphics
            g.Clear(Color.White)
            g.Dispose()
            ' Makes sure the slot at index BackupNo exists before it is assigned, in case the
            ' array has no spare row.
            ReDim Preserve PatternData(BackupNo)
            PatternData(BackupNo) = PatternDefine
            BackupNo += 1
            WritePattern()
        End If
        ' Runs even when the dialog is cancelled, so any unsaved change to PatternData is replaced
        ' by what the file holds.
        ReadPattern()
        DisplayPattern()
    End Sub
    ''' <summary>
    ''' The selected row is copied into PatternDefine for the dialog. The row to update is then
    ''' found again by name, not by SelNo.
    ''' </summary>
    Private Sub EditPattern()
        If SelNo >= 0 Then
            PatternDefine = PatternData(SelNo)
            If MakePatternDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' If the pattern file does not exist, the edit is dropped, and the reload below
                ' discards it.
                If My.Computer.FileSystem.FileExists(PatternFileName) Then
                    Dim g As Graphics = PictureBox1.CreateGraphics
                    g.Clear(Color.White)
                    g.Dispose()
                    Dim i As Integer
                    For i = 0 To BackupNo - 1
                        If PatternData(i).PatternName = PatternDefine.PatternName Then
                            PatternData(i).Type = PatternDefine.Type
                            PatternData(i).SourceFolder = PatternDefine.SourceFolder
                            PatternData(i).TargetFolder = PatternDefine.TargetFolder
                            PatternData(i).DayOfWeek = PatternDefine.DayOfWeek
                            PatternData(i).Hour = PatternDefine.Hour
                            PatternData(i).Minute = PatternDefine.Minute
                            PatternData(i).DoneFlag = PatternDefine.DoneFlag
                            ' Only a "net" pattern keeps its network root and user name. Any other
                            ' type has both cleared.
                            If PatternDefine.Type = "net" Then
                                PatternData(i).RootAddress = PatternDefine.RootAddress
                                PatternData(i).UserName = PatternDefine.UserName
                            Else
                                PatternData(i).RootAddress = ""
                                PatternData(i).UserName = ""
                            End If
                            PatternData(i).LogOutut = PatternDefine.LogOutut
                            Exit For
                        End If
                    Next
                    ' After a loop that runs to the end, i equals BackupNo. So a pattern renamed
                    ' in the dialog matches no row and is added as a new row, and the old row
                    ' stays. For example, with 3 rows a renamed pattern becomes the fourth.
                    If i = BackupNo Then
                        ReDim Preserve PatternData(BackupNo)
                        PatternData(BackupNo) = PatternDefine
                        BackupNo += 1
                    End If
                    WritePattern()
                End If
            End If
        End If
        ReadPattern()
        DisplayPattern()
    End Sub
    Private Sub DeletePattern()
        If SelNo >= 0 Then
            ' The rows are shifted in place, which works because cnt never passes i.
            Dim cnt As Integer = 0
            Dim i As Integer
            ' For example, with BackupNo 3 and SelNo 1, rows 0 and 2 move to slots 0 and 1, and
            ' cnt ends at 2.
            For i = 0 To BackupNo - 1
                If i <> SelNo Then
                    PatternData(cnt) = PatternData(i)
                    cnt += 1
                End If
            Next
            BackupNo = cnt
            ' When the last row is deleted, this becomes ReDim to -1, which leaves an empty array.
            ' ReadPattern then rebuilds it from the emptied file.
            ReDim Preserve PatternData(BackupNo - 1)
            ' WritePattern leaves the file alone when no pattern is left, so it is emptied here.
            If BackupNo = 0 Then My.Computer.FileSystem.WriteAllText(PatternFileName, "", False, System.Text.Encoding.Default)
            WritePattern()
            ' Clears the selection, because the index no longer points at the deleted pattern.
            SelNo = -1
        End If
        ReadPattern()
        DisplayPattern()
    End Sub
    ''' <summary>
    ''' Runs only the selected pattern. Success means the Exec function returned an empty string,
    ''' and any other text is an error description. After the run, the collected log lines and
    ''' ignored-file lines are written to their files.
    ''' </summary>
    Private Sub DoPattern()
        If SelNo >= 0 Then
            RetryCount = 0
            LogLines = 0
            ' Resets the shared log buffers that the Exec functions fill, so only this run's lines
            ' are shown and saved.
            ReDim LogText(0)
            If DebugOut Then
                IgnoreNo = 0
                ReDim IgnoredFile(0)
            End If
            ' Any type other than "local" is run as a network pattern.
            If PatternData(SelNo).Type = "local" Then
                Dim doit As String
                ' Each run gets a fresh StartTime. RetryCount goes 0 to 1 after a first failure,
                ' which allows one retry, then 1 to 2, which ends the loop, so there are at most
                ' two attempts.
                Do
                    StartTime = Date.Now.ToString
                    doit = ExecPattern(SelNo)
                    If doit = "" Then Exit Do
                    RetryCount += 1
                Loop While RetryCount < 2
                ' After two failures the error goes only to the error log, and the method returns
                ' before showing or saving any log.
                If doit <> "" Then
                    Dim errwriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                    errwriter.WriteLine(StartTime & " " & PatternData(SelNo).PatternName & " by DoPattern " & doit)
                    errwriter.Close()
                    Exit Sub
                End If
            Else
                Dim doit As String
                Do
                    StartTime = Date.Now.ToString
                    doit = ExecNetPattern(SelNo)
                    If doit = "" Then Exit Do
                    RetryCount += 1
                Loop While RetryCount < 2
                If doit <> "" Then
                    Dim errwriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                    errwriter.WriteLine(StartTime & " " & PatternData(SelNo).PatternName & " by DoPattern " & doit)
                    errwriter.Close()
                    Exit Sub
                End If
            End If
            ' The log window is shown only when logs are not turned off and the run produced at
            ' least one line. LogTimer is set before it is shown.
            If Not NoLogsFlag And LogLines > 0 Then
                LogTimer = True
                LogForm.Show()
            End If
            If PatternData(SelNo).LogOutut And LogLines > 0 Then
                If LogFileName <> "" Then
                    Dim lastWriter As TextWriter
                    Dim writer As TextWriter
                    Try
                        ' The last-run log is always overwritten, while the main log file is
                        ' appended to or replaced according to LogAppendFlag.
                        lastWriter = My.Computer.FileSystem.OpenTextFileWriter(LastLogFileName, False, System.Text.Encoding.Default)
                        For i As Integer = 0 To LogLines - 1
                            lastWriter.WriteLine(LogText(i))
                        Next
                        writer = My.Computer.FileSystem.OpenTextFileWriter(LogFileName, LogAppendFlag, System.Text.Encoding.Default)
                        For i As Integer = 0 To LogLines - 1
                            writer.WriteLine(LogText(i))
                        Next
                    Catch ex As Exception
                        ' When SkipErrorFlag is set, write errors skip the message box, but they
                        ' still go to the error log.
                        If SkipErrorFlag = False Then
                            MessageBox.Show(ex.Message, "ログファイル書込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Dim errwriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                        errwriter.WriteLine(StartTime & " " & "DoPattern" & ex.Message & "ログファイル書込み")
                        errwriter.Close()
                    Finally
                        If Not (lastWriter Is Nothing) Then lastWriter.Close()
                        If Not (writer Is Nothing) Then writer.Close()
                    End Try
                Else
                    If SkipErrorFlag = False Then
                        MsgBox("ログ保存ファイルが定義されていません。", MsgBoxStyle.Exclamation)
                    End If
                End If
            End If
            If DebugOut Then
                Dim writerIgnored As TextWriter
                Try
                    ' Written only in debug mode. The file is overwritten each run with the
                    ' IgnoreNo entries collected by this run.
                    writerIgnored = My.Computer.FileSystem.OpenTextFileWriter(IgnoredFileName, False, System.Text.Encoding.Default)
                    For i As Integer = 0 To IgnoreNo - 1
                        writerIgnored.WriteLine(IgnoredFile(i))
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "オプションファイル書込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim errwriter As TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                    errwriter.WriteLine(StartTime & " " & PatternData(SelNo).PatternName & " by DoPattern" & ex.Message & "オプションファイル書込み")
                    errwriter.Close()
                Finally
                    If Not (writerIgnored Is Nothing) Then writerIgnored.Close()
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Swaps the selected pattern with the one above it. The first row cannot move up. The list is
    ''' written straight to the pattern file, without a reload.
    ''' </summary>
    Private Sub DoUpper()
        If SelNo > 0 And SelNo <= BackupNo - 1 Then
            ' Sized BackupNo + 1, which keeps the spare row that other methods expect past the
            ' last record.
            Dim temp(BackupNo) As PatternDataType
            Dim j As Integer = 0
            For i As Integer = 0 To BackupNo - 1
                If i = SelNo - 1 Then
                    temp(j) = PatternData(SelNo)
                    j += 1
                    temp(j) = PatternData(i)
                    j += 1
                    ' Skips the index of the selected row, which has already been placed. For
                    ' example, with rows P0, P1, P2 and SelNo 2, i = 1 puts P2 then P1, and the
                    ' result is P0, P2, P1.
                    i += 1
                Else
                    temp(j) = PatternData(i)
                    j += 1
                End If
            Next
            PatternData = temp
            Dim writer As TextWriter
            Try
                writer = My.Computer.FileSystem.OpenTextFileWriter(PatternFileName, False, System.Text.Encoding.Default)
                For i As Integer = 0 To BackupNo - 1
                    ' Writes the same 11 fields in the same order as WritePattern, so ReadPattern
                    ' reads them with its 11-field layout.
                    writer.WriteLine(PatternData(i).PatternName & "," & PatternData(i).Type & "," & PatternData(i).SourceFolder & "," & PatternData(i).TargetFolder & "," & PatternData(i).DayOfWeek.ToString & "," & PatternData(i).Hour.ToString & "," & PatternData(i).Minute.ToString & "," & PatternData(i).DoneFlag.ToString & ", " & PatternData(i).RootAddress & ", " & PatternData(i).UserName & ", " & PatternData(i).LogOutut.ToString)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "パターンファイル書込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If Not writer Is Nothing Then writer.Close()
            End Try
            ' The selection follows the moved pattern to its new index.
            SelNo = SelNo - 1
        End If
    End Sub
#End Region 'ReadPattern~DoUpper()
End Class
