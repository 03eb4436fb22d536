''' <summary>J8 local run and its stop button, J13 log viewers, J14 log display time.</summary>
Public Class RunTests

    ''' <summary>
    ''' Writes a file whose content is "data " plus its own path, so a later read shows which side a
    ''' copy came from. It also backdates the write time by age seconds, so a larger age is an older
    ''' file: age 200 is older than age 100.
    ''' </summary>
    Private Shared Function MakeFile(ByVal file As String, ByVal age As Integer) As String
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "data " & file)
        IO.File.SetLastWriteTime(file, Date.Now.AddSeconds(-age))
        Return file
    End Function

    ''' <summary>
    ''' Returns the first open form of type T, or Nothing when none is open, which the tests use to
    ''' check that a window has closed.
    ''' </summary>
    Private Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' Builds a source and a target that hit each outcome of a local run once. It then checks the
    ''' copies, the run log, the log window and the ignored list, followed by a second run in append
    ''' mode and a run on a missing source.
    ''' </summary>
    <Fact>
    Public Sub RunningALocalPatternCopiesNewAndNewerFilesAndLogsTheRest()
        OnUi(Sub()
                 Dim dir As String = NewWorkFolder()
                 Dim src As String = Path.Combine(dir, "src"), dst As String = Path.Combine(dir, "dst")
                 MakeFile(Path.Combine(src, "new.txt"), 100)
                 MakeFile(Path.Combine(src, "newer.txt"), 100)
                 ' newer.txt is 100 s old in the source and 200 s old in the target, so the source
                 ' is newer and should overwrite it; older.txt below is the reverse and should be
                 ' kept and counted as a skip.
                 MakeFile(Path.Combine(dst, "newer.txt"), 200)
                 MakeFile(Path.Combine(src, "older.txt"), 200)
                 MakeFile(Path.Combine(dst, "older.txt"), 100)
                 ' A file in a subfolder checks that the run descends into folders and creates
                 ' them in the target.
                 MakeFile(Path.Combine(src, "sub", "inner.txt"), 100)
                 ' Names starting with $, ~ or a dot, and a .tmp extension, are expected to be
                 ' ignored, which gives the four ignored entries checked below.
                 For Each skipped As String In {"$dollar.txt", "~tilde.txt", ".hidden", "x.tmp"}
                     MakeFile(Path.Combine(src, skipped), 100)
                 Next
                 ' The second pattern's source folder is never created, and LogAppendFlag=False
                 ' makes this first run overwrite the log file rather than append to it.
                 Dim f As FormMain = StartWith("Run, local, " & src & ", " & dst & ", 0, -1, -1, False, , , True" & vbLf &
                                               "Missing, local, " & dir & "/none, " & dst & ", 0, -1, -1, False, , , True" & vbLf,
                                               "[Program]" & vbLf & "DebugOut=True" & vbLf & "LogAppendFlag=False" & vbLf)
                 ClickRow(f, 0)
                 f.ExecButton.PerformClick()
                 Pump(100)
                 Assert.True(File.Exists(Path.Combine(dst, "new.txt")))
                 Assert.True(File.Exists(Path.Combine(dst, "sub", "inner.txt")))
                 ' Because each file holds its own path, the target newer.txt holding the source
                 ' path proves it was overwritten, while older.txt holding the target path proves
                 ' it was kept.
                 Assert.Equal("data " & Path.Combine(src, "newer.txt"), File.ReadAllText(Path.Combine(dst, "newer.txt")))
                 Assert.Equal("data " & Path.Combine(dst, "older.txt"), File.ReadAllText(Path.Combine(dst, "older.txt")))
                 For Each skipped As String In {"$dollar.txt", "~tilde.txt", ".hidden", "x.tmp"}
                     Assert.False(File.Exists(Path.Combine(dst, skipped)), skipped)
                 Next
                 Dim log() As String = File.ReadAllLines(DataFile("LogData.txt"))
                 Assert.Equal("Run", log(0))
                 Assert.Single(log, Function(l) l.StartsWith(" 複写　") And l.Contains("new.txt"))
                 Assert.Single(log, Function(l) l.StartsWith(" 更新　") And l.Contains("newer.txt"))
                 ' Totals traced from the setup: one update (newer.txt), two copies (new.txt and
                 ' sub/inner.txt), one skip (older.txt) and four ignored names.
                 Assert.Contains(log, Function(l) l.Contains("Update Files= 1  Copy Files= 2"))
                 Assert.Contains(log, Function(l) l.Contains("Skip Files = 1  Ignored Folders/Files = 4"))
                 ' In overwrite mode the log file holds only this run, so it equals LogData.txt
                 ' line for line; the window comparison trims the end to allow for a trailing
                 ' newline.
                 Assert.Equal(log, File.ReadAllLines(DataFile("FolderDaemonLog.txt")))
                 Assert.Equal(String.Join(vbLf, log).TrimEnd(), String.Join(vbLf, OpenForm(Of LogForm)().TextBox1.Lines).TrimEnd())
                 Assert.Equal(4, File.ReadAllLines(DataFile("IgnoredFile.txt")).Length)

                 ' a second run in append mode adds to the log file and copies nothing
                 f.MenuSetupLogFileAppend.PerformClick()
                 ' Nothing changed since the first run, so the log gains 8 lines, including the
                 ' one naming src with no updates; the length check relies on the first run's
                 ' lines staying in place.
                 f.ExecButton.PerformClick()
                 Pump(100)
                 Dim all() As String = File.ReadAllLines(DataFile("FolderDaemonLog.txt"))
                 Assert.Equal(log.Length + 8, all.Length)
                 Assert.Contains(all, Function(l) l = src & "の更新はありません。")

                 ' a missing source ends in the error log after the retry's message
                 ClickRow(f, 1)
                 ' The OK answer is queued before the run so the message box raised by the missing
                 ' source is dismissed, and Seen.Single fails if any other message appears.
                 Answer(Press(DialogResult.OK))
                 ' The menu entry is used here instead of the button, so both routes into a run
                 ' are covered.
                 f.MenuFileExec.PerformClick()
                 Pump(100)
                 Assert.Equal("バックアップ元のフォルダがありません。", Seen.Single())
                 ' The error line ends with the pattern name, the routine name and the message
                 ' text, so only the last line of the error log is read.
                 Assert.EndsWith(" Missing by DoPattern バックアップ元のフォルダがありません", File.ReadAllLines(DataFile("ErrorLogFile.txt")).Last())
                 CloseProgram()
             End Sub)
    End Sub

    ''' <summary>
    ''' 300 files make the run long enough for a 20 ms timer to catch it while it is still copying.
    ''' </summary>
    <Fact>
    Public Sub TheStopButtonEndsARunEarlyAndItStillLogsItsTotals()
        OnUi(Sub()
                 Dim dir As String = NewWorkFolder()
                 Dim src As String = Path.Combine(dir, "src"), dst As String = Path.Combine(dir, "dst")
                 For i As Integer = 1 To 300
                     MakeFile(Path.Combine(src, "f" & i & ".txt"), 100)
                 Next
                 Directory.CreateDirectory(dst)
                 Dim f As FormMain = StartWith("Run, local, " & src & ", " & dst & ", 0, -1, -1, False, , , True" & vbLf)
                 ' A Windows Forms timer ticks on the UI thread, so its tick runs only while the
                 ' run is processing messages; the click below returns only when the run has
                 ' ended.
                 Dim stopper As New Timer With {.Interval = 20, .Enabled = True}
                 AddHandler stopper.Tick, Sub()
                                              Dim progress As DispForm = OpenForm(Of DispForm)()
                                              ' once the run has listed a file; a stop before that leaves it nothing to total
                                              If progress IsNot Nothing AndAlso progress.Visible AndAlso progress.Label1.Text <> "" Then
                                                  stopper.Enabled = False
                                                  progress.StopButton.PerformClick()
                                              End If
                                          End Sub
                 ClickRow(f, 0)
                 f.ExecButton.PerformClick()
                 ' The timer being disabled right after the click shows that the stop fired inside
                 ' the run rather than after it.
                 Assert.False(stopper.Enabled)
                 Assert.True(Directory.GetFiles(dst).Length < 300)
                 ' A stopped run still writes its "Total = " line to LogData.txt.
                 Assert.Contains(File.ReadAllLines(DataFile("LogData.txt")), Function(l) l.StartsWith("Total = "))
                 CloseProgram()
             End Sub)
    End Sub

    ''' <summary>
    ''' Each of the three log files has its own viewer that adds a header line, and after a clear
    ''' the viewer shows a single "No ..." line instead.
    ''' </summary>
    <Fact>
    Public Sub EachLogViewerShowsItsFileOrItsNoDataLineAndClearEmptiesIt()
        OnUi(Sub()
                 Dim f As FormMain = StartWith("")
                 File.WriteAllLines(DataFile("FolderDaemonLog.txt"), {"one", "two"})
                 f.MenuLogFileShow.PerformClick()
                 Assert.Equal({"Log Data", "one", "two"}, OpenForm(Of LogForm)().TextBox1.Lines)
                 f.MenuLogFileDelete.PerformClick()
                 ' The cleared file may keep a byte order mark, so it is trimmed before checking
                 ' that nothing else is left.
                 Assert.Equal("", File.ReadAllText(DataFile("FolderDaemonLog.txt")).TrimStart(ChrW(&HFEFF)))
                 f.MenuLogFileShow.PerformClick()
                 Assert.Equal({"No Log Data"}, OpenForm(Of LogForm)().TextBox1.Lines)

                 File.WriteAllLines(DataFile("IgnoredFile.txt"), {"skipped"})
                 f.MenuOptionFileShow.PerformClick()
                 Assert.Equal({"Skip File Data", "skipped"}, OpenForm(Of LogForm)().TextBox1.Lines)
                 f.MenuOptionFileDelete.PerformClick()
                 f.MenuOptionFileShow.PerformClick()
                 Assert.Equal({"No Skip File Data"}, OpenForm(Of LogForm)().TextBox1.Lines)

                 File.WriteAllLines(DataFile("ErrorLogFile.txt"), {"failed"})
                 f.MenuErrorFileShow.PerformClick()
                 Assert.Equal({"Error Data", "failed"}, OpenForm(Of LogForm)().TextBox1.Lines)
                 f.MenuErrorFileDelete.PerformClick()
                 f.MenuErrorFileShow.PerformClick()
                 Assert.Equal({"No Error Data"}, OpenForm(Of LogForm)().TextBox1.Lines)

                 File.WriteAllLines(DataFile("LogData.txt"), {"Run", "Total"})
                 f.MenuShowLog.PerformClick()
                 ' Unlike the other three viewers, the run log viewer adds no header line.
                 Assert.Equal({"Run", "Total"}, OpenForm(Of LogForm)().TextBox1.Lines)
                 ' a viewer stays open
                 Pump(1500)
                 ' Pumping 1500 ms leaves this menu-opened viewer in place, in contrast to the
                 ' window a run opens, which closes after the log display time.
                 Assert.NotNull(OpenForm(Of LogForm)())
                 CloseProgram()
             End Sub)
    End Sub

    ''' <summary>
    ''' Sets the log display time through its dialog and checks that OK writes it and Cancel does
    ''' not. It then checks that a run's log window is gone once that time has passed.
    ''' </summary>
    <Fact>
    Public Sub TheLogTimeIsKeptInTheIniAndARunsLogWindowClosesAfterIt()
        OnUi(Sub()
                 Dim dir As String = NewWorkFolder()
                 MakeFile(Path.Combine(dir, "src", "a.txt"), 100)
                 Directory.CreateDirectory(Path.Combine(dir, "dst"))
                 Dim f As FormMain = StartWith("Run, local, " & dir & "/src, " & dir & "/dst, 0, -1, -1, False, , , True" & vbLf)
                 ' The queued answer fills the dialog with 1 and presses OK when the menu opens
                 ' it.
                 Answer(Fill(Of LogTimerDialog)(Sub(d) d.NumericUpDown1.Value = 1, Function(d) d.OK_Button))
                 f.MenuSetupLogTimer.PerformClick()
                 Assert.Contains("LogDisplayTimer=1", File.ReadAllText(DataFile("FolderDaemon.ini")))
                 ' Cancel with 30 must leave the stored value at 1, which the restart below reads
                 ' back.
                 Answer(Fill(Of LogTimerDialog)(Sub(d) d.NumericUpDown1.Value = 30, Function(d) d.Cancel_Button))
                 f.MenuSetupLogTimer.PerformClick()

                 ' Restarting reloads the ini, so LogDisplayTimer comes from the file rather than
                 ' from the dialog.
                 f = StartProgram()
                 Assert.Equal(1, LogDisplayTimer)
                 ClickRow(f, 0)
                 f.ExecButton.PerformClick()
                 Assert.True(OpenForm(Of LogForm)().Visible)
                 Pump(1500)
                 ' With the time set to 1, the window opened by the run has closed within 1500 ms
                 ' of pumping.
                 Assert.Null(OpenForm(Of LogForm)())
                 CloseProgram()
             End Sub)
    End Sub

End Class
