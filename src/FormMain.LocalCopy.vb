' Implements a folder-backup job and some of the main window's handlers. DoLower swaps the
' selected pattern with the next one and rewrites the whole pattern file. ExecPattern runs one
' pattern: it checks the source and the target, has GetFileTree fill Folder with a flat list of
' entries, and then walks that list in order, copying new or newer files while it appends lines to
' the shared LogText array. Counters, the progress form DispForm and SuspendFlag are shared class
' state, so ExecPattern resets most of them itself at the start of each run.
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.DateTime
Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the selected pattern one place down. For example, with BackupNo = 3 and SelNo = 0, the
    ''' array P0,P1,P2 becomes P1,P0,P2 and SelNo becomes 1, so the selection stays on the moved
    ''' item.
    ''' </summary>
    Private Sub DoLower()
        Dim i As Integer
        Dim tmpArry() As PatternDataType
        ' The last pattern, or no selection, cannot move down, so nothing happens in those cases.
        If SelNo >= 0 And SelNo < BackupNo - 1 Then
            ' The new array has BackupNo + 1 slots, so after the swap the last slot keeps its
            ' default value.
            ReDim tmpArry(BackupNo)
            i = 0
            For j As Integer = 0 To BackupNo - 1
                If j = SelNo Then
                    tmpArry(i) = PatternData(SelNo + 1)
                    i = i + 1
                    tmpArry(i) = PatternData(j)
                    i = i + 1
                    ' Changing the For variable here makes Next skip index SelNo + 1, which has
                    ' already been placed first.
                    j = j + 1
                Else
                    tmpArry(i) = PatternData(j)
                    i = i + 1
                End If
            Next
            ' The in-memory order is replaced before the file write, so it stays swapped even if
            ' writing fails.
            PatternData = tmpArry
            Dim f As IO.TextWriter = Nothing
            Try
                ' The file is opened with append = False, so it is rewritten from scratch, one
                ' line per pattern, in the system's default ANSI encoding.
                f = My.Computer.FileSystem.OpenTextFileWriter(PatternFileName, False, System.Text.Encoding.Default)
                For j As Integer = 0 To BackupNo - 1
                    ' Each job is one comma-separated line. The last three fields are written with a
                    ' space after the comma.
                    f.WriteLine(PatternData(j).PatternName & "," & PatternData(j).Type & "," & PatternData(j).SourceFolder & "," & PatternData(j).TargetFolder _
                     & "," & PatternData(j).DayOfWeek.ToString & "," & PatternData(j).Hour.ToString & "," & PatternData(j).Minute.ToString & "," & PatternData(j).DoneFlag.ToString _
                     & ", " & PatternData(j).RootAddress & ", " & PatternData(j).UserName & ", " & PatternData(j).LogOutut.ToString)
                Next
            Catch ex As Exception
                ' A write error is only reported in a message box, and SelNo is still advanced
                ' afterwards.
                MessageBox.Show(ex.Message, "パターンファイル書込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If Not f Is Nothing Then
                    ' The Finally block closes the writer on both the success and the failure
                    ' paths, and the Nothing check covers a failed open.
                    f.Close()
                End If
            End Try
            SelNo = SelNo + 1
        End If
    End Sub

    Private Sub FormMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Unless bCloseFlag is set, closing hides the window to the tray area instead of ending
        ' the program. WriteIniFile runs in both cases.
        If bCloseFlag = False Then
            Me.WindowState = FormWindowState.Minimized
            Me.ShowInTaskbar = False
            e.Cancel = True
        End If
        WriteIniFile()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            ' LogAll decides whether ExecPattern writes a line for each skipped file, so ticking
            ' the box turns those lines off.
            LogAll = False
        Else
            LogAll = True
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            NoLogsFlag = True
        Else
            NoLogsFlag = False
        End If
    End Sub

    ''' <summary>
    ''' Runs pattern PatNo. It returns "" when it finishes or is suspended, and it returns a short
    ''' error message when the source folder, the target check or the creation of the target folder
    ''' fails.
    ''' </summary>
    Private Function ExecPattern(ByVal PatNo As Integer) As String
        Dim MyDate As Date
        ' SuspendFlag is cleared at the start, and the copy loop stops at the first entry after
        ' something sets it to True.
        SuspendFlag = False
        Dim tAttrib As Char
        Dim attribs As System.IO.FileAttributes
        Dim CopiedFiles As Integer = 0
        FolderNo = 0
        UpDateNo = 0
        ' IgnoreNo is not reset here, unlike the other counters reset around it.
        SkipNo = 0
        CopyNo = 0
        Dim sDate As String
        Dim SourceFolder As String
        Dim TargetFolder As String
        ' Assigning DateTime.Now to a String formats it with the current culture, and the same
        ' text stamps every log and error line of this run.
        sDate = DateTime.Now
        SourceFolder = PatternData(PatNo).SourceFolder
        TargetFolder = PatternData(PatNo).TargetFolder
        ' LogText grows one slot per line and LogLines always equals the number of lines written,
        ' so each line needs this ReDim, assignment and increment sequence.
        ReDim Preserve LogText(LogLines)
        LogText(LogLines) = PatternData(PatNo).PatternName
        LogLines = LogLines + 1
        ReDim Preserve LogText(LogLines)
        LogText(LogLines) = SourceFolder & " → " & TargetFolder
        LogLines = LogLines + 1
        ReDim Preserve LogText(LogLines)
        LogText(LogLines) = "Execution at " & sDate
        LogLines = LogLines + 1
        SourceFileCounts = 0
        CurrentCounts = 0
        ' DispForm is updated even when NoDispForm keeps it hidden.
        DispForm.ProgressBar1.Value = 0
        If NoDispForm = False Then
            DispForm.Show()
            DispForm.Text = "FolderDaemon  " & PatternData(PatNo).PatternName
        End If
        DispForm.Label2.Text = "バックアップ元情報収集"
        DispForm.Label3.Text = PatternData(PatNo).SourceFolder
        DispForm.Label1.Text = ""
        Application.DoEvents()
        If My.Computer.FileSystem.DirectoryExists(SourceFolder) = False Then
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "バックアップ元のフォルダがありません。"
            LogLines = LogLines + 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "-------------- Error" & sDate & " ----------------"
            LogLines = LogLines + 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = ""
            LogLines = LogLines + 1
            ' Missing-source errors show a message box only when SkipErrorFlag is off and
            ' RetryCount is above zero.
            If SkipErrorFlag = False And RetryCount > 0 Then
                MessageBox.Show("バックアップ元のフォルダがありません。", PatternData(PatNo).PatternName & " エラー")
            End If
            DispForm.Close()
            Return "バックアップ元のフォルダがありません"
        ElseIf My.Computer.FileSystem.DirectoryExists(GetBefore(TargetFolder, "\"c)) = False Then
            Dim f As IO.TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
            f.WriteLine(sDate & " " & PatternData(PatNo).PatternName & " バックアップ先のドライブがありません。")
            f.Close()
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "バックアップ先のドライブがありません。"
            LogLines = LogLines + 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "-------------- Error" & sDate & " ----------------"
            LogLines = LogLines + 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = ""
            LogLines = LogLines + 1
            If SkipErrorFlag = False And RetryCount > 0 Then
                MessageBox.Show("バックアップ先のドライブがありません。", "パターン " & PatternData(PatNo).PatternName & " エラー")
            End If
            DispForm.Close()
            Return "バックアップ先のドライブがありません"
        End If
        ' Folder starts with one slot, and GetFileTree is what fills Folder and SourceFileCounts
        ' from the source tree.
        ReDim Folder(SourceFileCounts)
        GetFileTree(PatternData(PatNo).SourceFolder, 0)
        ' data refers to the same array object that Folder holds after GetFileTree returns.
        Dim data() As FolderType = Folder
        ' With zero entries, nothing is created or copied, no summary is logged, and the function
        ' returns "".
        If SourceFileCounts > 0 Then
            If My.Computer.FileSystem.DirectoryExists(PatternData(PatNo).TargetFolder) = False Then
                Try
                    ' Only the root target folder is created here. If this fails, the run stops
                    ' after logging.
                    My.Computer.FileSystem.CreateDirectory(PatternData(PatNo).TargetFolder)
                Catch ex As Exception
                    Dim f As IO.TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                    f.WriteLine(sDate & " " & PatternData(PatNo).PatternName & " バックアップ先のフォルダが作れません。")
                    f.Close()
                    ReDim Preserve LogText(LogLines)
                    LogText(LogLines) = "バックアップ先のフォルダが作れません。"
                    LogLines = LogLines + 1
                    ReDim Preserve LogText(LogLines)
                    LogText(LogLines) = "-------------- Error" & sDate & " ----------------"
                    LogLines = LogLines + 1
                    ReDim Preserve LogText(LogLines)
                    LogText(LogLines) = ""
                    LogLines = LogLines + 1
                    If SkipErrorFlag = False Then
                        MessageBox.Show("バックアップ先のフォルダが作れません。", PatternData(PatNo).PatternName & " エラー")
                    End If
                    DispForm.Close()
                    Return "バックアップ先のフォルダが作れません"
                End Try
            End If
            For i As Integer = 0 To SourceFileCounts - 1
                ' A Size of -1 marks a folder entry. It sets SourceFolder and TargetFolder for the
                ' file entries that follow, so the list order decides where each file is copied.
                If data(i).Size = -1 Then
                    FolderNo = FolderNo + 1
                    ' For a folder entry whose name, or the GetFollow part of its parent path,
                    ' starts with "$", the previous SourceFolder and TargetFolder stay in effect.
                    If VB.Left(GetFollow(data(i).Folder, "\"c), 1) <> "$" And _
                       VB.Left(data(i).Name, 1) <> "$" Then
                        SourceFolder = data(i).Folder & "\" & data(i).Name
                        ' The target path comes from a text replacement of the pattern's source
                        ' root. For example, with source C:\Data and target D:\Bk, the path
                        ' C:\Data\Sub maps to D:\Bk\Sub. Replace acts on every match and is
                        ' case-sensitive.
                        TargetFolder = SourceFolder.Replace(PatternData(PatNo).SourceFolder, PatternData(PatNo).TargetFolder)
                        DispForm.Label3.Text = SourceFolder
                        Application.DoEvents()
                    End If
                Else
                    ' Files with a "tmp" extension from GetFileExt, or whose GetFollow parent part
                    ' starts with "$", are counted as ignored without any file access.
                    If VB.Left(GetFollow(data(i).Folder, "\"c), 1) <> "$" And _
                       GetFileExt(data(i).Name) <> "tmp" Then
                        Dim oldFile, newFile As String
                        Dim tFileInfo As FileInfo

                        oldFile = SourceFolder & "\" & data(i).Name
                        newFile = TargetFolder & "\" & data(i).Name
                        Try
                            tFileInfo = My.Computer.FileSystem.GetFileInfo(oldFile)
                            MyDate = tFileInfo.LastWriteTime()
                            ' Holds the first character of what GetFollowLast returns for the
                            ' source path, and it is compared with "$" and "~" below.
                            tAttrib = GetFollowLast(oldFile, "\"c)(0)
                            ' Only the Hidden, System and Temporary bits are kept, so a file with
                            ' any of them is ignored, while attributes such as ReadOnly or Archive
                            ' do not matter.
                            attribs = System.IO.File.GetAttributes(oldFile) And (System.IO.FileAttributes.Hidden Or System.IO.FileAttributes.System _
                                Or System.IO.FileAttributes.Temporary)
                            If tAttrib <> "$" And tAttrib <> "~" And attribs = 0 Then
                                DispForm.Label1.Text = data(i).Name
                                DispForm.Label2.Text = "ファイル確認中  " & Format(i, "") & "/" & Format(SourceFileCounts, "")
                                If My.Computer.FileSystem.FileExists(newFile) Then
                                    Dim tInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(newFile)
                                    Dim newDate As Date = tInfo.LastWriteTime
                                    Dim span As TimeSpan = MyDate - newDate
                                    ' The value is how many seconds newer the source is than the
                                    ' existing copy, rounded by CInt. A source written at 10:00:05
                                    ' against a copy from 10:00:02 gives 3 and is copied. A
                                    ' difference of 2 s, or a copy that is newer (a negative
                                    ' value), is a skip.
                                    Dim tSec As Integer = CInt(span.TotalSeconds())
                                    If tSec > 2 Then
                                        Try
                                            DispForm.Label2.Text = "ファイル転送中  " & Format(i, "") & "/" & Format(SourceFileCounts, "")
                                            ' Overwrite = True replaces the older target file.
                                            My.Computer.FileSystem.CopyFile(oldFile, newFile, True)
                                            ReDim Preserve LogText(LogLines)
                                            LogText(LogLines) = " 更新　" & oldFile & "  " & MyDate.ToString
                                            LogLines = LogLines + 1
                                            CopiedFiles += 1
                                            UpDateNo = UpDateNo + 1
                                        Catch ex As Exception
                                            Dim f As IO.TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                                            f.WriteLine(sDate & " " & PatternData(PatNo).PatternName & " 更新　" & oldFile & _
                                            "  コピーが作れません。")
                                            f.Close()
                                            ReDim Preserve LogText(LogLines)
                                            LogText(LogLines) = "更新　" & oldFile & _
                                            "  コピーが作れません。"
                                            LogLines = LogLines + 1
                                            ' Copy failures are always written to the error log,
                                            ' but the message box depends only on SkipErrorFlag.
                                            If SkipErrorFlag = False Then
                                                MessageBox.Show("更新　" & oldFile & _
                                                                "  コピーが作れません。", PatternData(PatNo).PatternName & " エラー")
                                            End If
                                        End Try
                                    Else
                                        SkipNo = SkipNo + 1
                                        If LogAll = True Then
                                            ReDim Preserve LogText(LogLines)
                                            LogText(LogLines) = " スキップ　" & oldFile & "  " & MyDate.ToString
                                            LogLines = LogLines + 1
                                            ' Logged skips also count in CopiedFiles, so the "no
                                            ' updates" line appears only when nothing was copied
                                            ' and no skip line was written.
                                            CopiedFiles += 1
                                        End If
                                    End If
                                Else
                                    Try
                                        DispForm.Label2.Text = "ファイル転送中  " & Format(i, "") & "/" & Format(SourceFileCounts, "")
                                        ' The file does not exist at the target yet, so this is a
                                        ' fresh copy counted in CopyNo rather than UpDateNo.
                                        My.Computer.FileSystem.CopyFile(oldFile, newFile, True)
                                        ReDim Preserve LogText(LogLines)
                                        LogText(LogLines) = " 複写　" & oldFile & "  " & MyDate.ToString
                                        LogLines = LogLines + 1
                                        CopiedFiles += 1
                                        CopyNo = CopyNo + 1
                                    Catch ex As Exception
                                        Dim f As IO.TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True, System.Text.Encoding.Default)
                                        f.WriteLine(sDate & " " & PatternData(PatNo).PatternName & " 複写　" & oldFile & _
                                        "  コピーが作れません。")
                                        f.Close()
                                        ReDim Preserve LogText(LogLines)
                                        LogText(LogLines) = "複写　" & oldFile & _
                                        "  コピーが作れません。"
                                        LogLines = LogLines + 1
                                        If SkipErrorFlag = False Then
                                            MessageBox.Show("複写　" & oldFile & _
                                                            "  コピーが作れません。", PatternData(PatNo).PatternName & " エラー")
                                        End If
                                    End Try
                                End If
                                ' Uses floating-point division, and CurrentCounts lags by one
                                ' because it is incremented at the end of each entry. With 50
                                ' entries and a Maximum of 100, i = 24 gives 24/50*100 = 48.
                                ProgVal = CInt(CurrentCounts / SourceFileCounts * DispForm.ProgressBar1.Maximum)
                                ' The clamp keeps Value within range, since setting a value above
                                ' Maximum would throw.
                                If ProgVal > DispForm.ProgressBar1.Maximum Then
                                    ProgVal = DispForm.ProgressBar1.Maximum
                                End If
                                DispForm.ProgressBar1.Value = ProgVal
                                Application.DoEvents()
                            Else
                                If DebugOut = True Then
                                    ' IgnoredFile must already have a slot at IgnoreNo. Each store
                                    ' grows the array by one so that the next index exists.
                                    IgnoredFile(IgnoreNo) = oldFile
                                    IgnoreNo += 1
                                    ReDim Preserve IgnoredFile(IgnoreNo)
                                Else
                                    IgnoreNo += 1
                                End If
                            End If
                        Catch ex As Exception
                            ' Any exception while reading the file's info, attributes or the
                            ' target copy counts the file as both skipped and ignored.
                            SkipNo = SkipNo + 1
                            If LogAll = True Then
                                ReDim Preserve LogText(LogLines)
                                LogText(LogLines) = " スキップ　" & oldFile & "  " & MyDate.ToString
                                LogLines = LogLines + 1
                                CopiedFiles += 1
                            End If
                            If DebugOut = True Then
                                IgnoredFile(IgnoreNo) = oldFile
                                IgnoreNo += 1
                                ReDim Preserve IgnoredFile(IgnoreNo)
                            Else
                                IgnoreNo += 1
                            End If
                        End Try
                    Else
                        If DebugOut = True Then
                            IgnoredFile(IgnoreNo) = data(i).Folder & "\" & data(i).Name
                            IgnoreNo += 1
                            ReDim Preserve IgnoredFile(IgnoreNo)
                        Else
                            IgnoreNo += 1
                        End If
                    End If
                End If
                ' The suspend check runs after each entry, so the entry in progress finishes and
                ' the summary is still logged.
                If SuspendFlag = True Then Exit For
                CurrentCounts = CurrentCounts + 1
            Next
            ' CopiedFiles stays 0 only when no file was copied or updated and no skip line was
            ' logged.
            If CopiedFiles = 0 Then
                ReDim Preserve LogText(LogLines)
                LogText(LogLines) = PatternData(PatNo).SourceFolder & "の更新はありません。"
                LogLines = LogLines + 1
            End If
            Application.DoEvents()
            ReDim Preserve LogText(LogLines)
            ' The Total figure is SourceFileCounts, which counts folder entries as well as file
            ' entries.
            LogText(LogLines) = "Total = " & Format(SourceFileCounts, "") & "  Folders = " & Format(FolderNo, "") & "  Update Files= " & Format(UpDateNo, "") & "  Copy Files= " & Format(CopyNo, "")
            LogLines = LogLines + 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "  Skip Files = " & Format(SkipNo, "") & "  Ignored Folders/Files = " & Format(IgnoreNo, "")
            LogLines = LogLines + 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = "----------------- " & sDate & " --------------------"
            LogLines = LogLines + 1
            ReDim Preserve LogText(LogLines)
            LogText(LogLines) = ""
            LogLines = LogLines + 1
        End If
        ' Each exit path closes DispForm, both here and in the early error returns.
        DispForm.Close()
        Return ""
    End Function

End Class
