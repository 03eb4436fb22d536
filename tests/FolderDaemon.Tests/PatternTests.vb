''' <summary>J3 to J7 and the pattern file rules.</summary>
Public Class PatternTests

    ''' <summary>
    ''' A is local, with day mask 42, time 3:05 and logging off. B is net, on every day (127) at
    ''' 23:59, with a host and user and logging on. C has no day and no time (0, -1, -1).
    ''' </summary>
    Private Const ThreePatterns As String =
        "A, local, /src/a, /dst/a, 42, 3, 5, False, , , False" & vbLf &
        "B, net, 127.0.0.1:21/pub, /dst/b, 127, 23, 59, True, 127.0.0.1:21, user, True" & vbLf &
        "C, local, /src/c, /dst/c, 0, -1, -1, False, , , False" & vbLf

    <Fact>
    Public Sub ClickingARowShowsThePatternAndBelowTheLastClearsIt()
        OnUi(Sub()
                 Dim f As FormMain = StartWith(ThreePatterns)
                 ' ClickRow clicks 5 pixels into the row, here y = 5 in the first row.
                 ClickRow(f, 0)
                 Assert.Equal("/src/a", f.TextSource.Text)
                 Assert.Equal("/dst/a", f.TextTarget.Text)
                 Assert.Equal("する", f.TextAuto.Text)
                 Assert.Equal("3", f.TextHour.Text)
                 Assert.Equal("5", f.TextMinute.Text)
                 ' A has not yet run, so its status label shows the not-done text.
                 Assert.Equal("未処理", f.Label5.Text)
                 Assert.Equal("ログ保存しない", f.LogLabel.Text)
                 ' 42 = Monday, Wednesday, Friday
                 Assert.Equal({False, True, False, True, False, True, False, False},
                              {f.SunLabel.Enabled, f.MonLabel.Enabled, f.TueLabel.Enabled, f.WedLabel.Enabled, f.ThuLabel.Enabled, f.FriLabel.Enabled, f.SatLabel.Enabled, f.EveryDayLabel.Enabled})
                 Assert.True(f.Label8.Visible)
                 ' And does not short-circuit, so all five items must be enabled. Upper stays
                 ' disabled because row 0 has nothing above it.
                 Assert.True(f.MenuFileEdit.Enabled And f.MenuFileDelete.Enabled And f.MenuFileExec.Enabled And f.ExecButton.Enabled And f.LowerButton.Enabled)
                 Assert.False(f.UpperButton.Enabled)

                 ' This click lands 2 pixels above where row 2 starts, so it checks that a point
                 ' near the bottom edge still selects row 1 (B).
                 ClickAt(f.PictureBox1, 2 * LineHeight - 2) ' the lower part of row 1
                 ' The host panel shows only for B's net pattern. B's mask 127 turns on the
                 ' every-day label, and Upper and Lower are both available in the middle row.
                 Assert.True(f.Panel5.Visible)
                 Assert.Equal("127.0.0.1:21", f.LabelHostName.Text)
                 Assert.Equal("user", f.LabelUserName.Text)
                 Assert.True(f.EveryDayLabel.Enabled)
                 Assert.Equal("ログ保存する", f.LogLabel.Text)
                 Assert.True(f.UpperButton.Enabled And f.LowerButton.Enabled)

                 ' C has no schedule, so the time panel is disabled. As the last row, C cannot
                 ' move down.
                 ClickRow(f, 2)
                 Assert.Equal("しない", f.TextAuto.Text)
                 Assert.False(f.Panel1.Enabled)
                 Assert.False(f.LowerButton.Enabled)

                 ' Row 5 lies below the three patterns, so the selection goes to -1, the fields
                 ' clear, and the row actions are disabled.
                 ClickRow(f, 5)
                 Assert.Equal(-1, SelNo)
                 Assert.Equal("", f.TextSource.Text)
                 Assert.False(f.MenuFileEdit.Enabled Or f.ExecButton.Enabled Or f.UpperButton.Enabled)
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub MakePatternChecksEachFieldThenSavesAnElevenFieldLine()
        OnUi(Sub()
                 Dim f As FormMain = StartWith("")
                 Dim ok As Func(Of MakePatternDialog, Button) = Function(d) d.OK_Button
                 ' Every Fill changes only some fields, and the rest persist from the previous try
                 ' because it is the same dialog. Each failed OK raises a message that Press
                 ' closes. The last Fill adds Sunday and Saturday and turns logging off, and then
                 ' the save succeeds.
                 Answer(Fill(Of MakePatternDialog)(Sub(d) d.TextPattern.Text = "", ok), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d) d.TextPattern.Text = "New", ok), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d) d.TextSource.Text = "/tmp/My Data", ok), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d)
                                                       d.TextTarget.Text = "/tmp/Backup"
                                                       d.RadioAuto.Checked = True
                                                       d.TextHour.Text = "24"
                                                   End Sub, ok), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d) d.TextHour.Text = "ab", ok), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d)
                                                       d.TextHour.Text = "3"
                                                       d.TextMinute.Text = ""
                                                   End Sub, ok), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d)
                                                       d.TextMinute.Text = "60"
                                                   End Sub, ok), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d)
                                                       d.TextMinute.Text = "7"
                                                       d.EveryDayButton.Checked = False
                                                   End Sub, ok), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d)
                                                       d.SundayBox.Checked = True
                                                       d.SatdayBox.Checked = True
                                                       d.RadioNoLogout.Checked = True
                                                   End Sub, ok))
                 f.MakeButton.PerformClick()
                 Pump(100)
                 ' The dialog's title appears before each message because the dialog becomes the
                 ' top modal form again once the message closes.
                 Assert.Equal({"パターン作製", "パターン名を指定してください。", "パターン作製", "バックアップ元フォルダーを指定してください。",
                               "パターン作製", "バックアップ先フォルダーを指定してください。", "パターン作製", "自動実行の時刻が不正です。",
                               "パターン作製", "自動実行の時刻が不正です。",
                               "パターン作製", "自動実行の時刻を指定してください。", "パターン作製", "自動実行の時刻が不正です。",
                               "パターン作製", "自動実行の曜日を指定してください。", "パターン作製"}, Seen.ToArray())
                 ' Sunday is 1 and Saturday 64, so the mask is 65. The space inside /tmp/My Data
                 ' is kept, and the last field is False from RadioNoLogout.
                 Assert.Equal({"New, local, /tmp/My Data, /tmp/Backup, 65, 3, 7, False, , , False"}, PatternLines())
                 Assert.Equal(1, BackupNo)

                 ' edit: the dialog comes filled in and the row is saved by its name
                 ClickRow(f, 0)
                 Dim shownSource As String = Nothing
                 Answer(Fill(Of MakePatternDialog)(Sub(d)
                                                       shownSource = d.TextSource.Text
                                                       d.RadioNotAuto.Checked = True
                                                       d.TextTarget.Text = "/tmp/Other"
                                                   End Sub, ok))
                 f.EditButton.PerformClick()
                 Pump(100)
                 Assert.Equal("/tmp/My Data", shownSource)
                 ' Switching to not automatic stores 0, -1, -1. The row is replaced in place
                 ' rather than added, so the file still has one line.
                 Assert.Equal({"New, local, /tmp/My Data, /tmp/Other, 0, -1, -1, False, , , False"}, PatternLines())
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRowFromTheListAndTheFile()
        OnUi(Sub()
                 Dim f As FormMain = StartWith(ThreePatterns)
                 ' Deleting B renumbers the rows, clears the selection, and rewrites the file at
                 ' once.
                 ClickRow(f, 1)
                 f.MenuFileDelete.PerformClick()
                 Assert.Equal(2, BackupNo)
                 Assert.Equal(-1, SelNo)
                 Dim lines() As String = PatternLines()
                 Assert.Equal(2, lines.Length)
                 Assert.StartsWith("A, local", lines(0))
                 Assert.StartsWith("C, local", lines(1))

                 ' the last pattern can be deleted too, and stays deleted
                 For i As Integer = 1 To 2
                     ' Row 0 is clicked again on each pass because the delete clears the
                     ' selection. The first pass removes A and the second removes C.
                     ClickRow(f, 0)
                     f.MenuFileDelete.PerformClick()
                 Next
                 Assert.Equal(0, BackupNo)
                 ' The emptied list is written as an empty file.
                 Assert.Empty(PatternLines())
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub MovingUpAndDownChangesTheOrderAndKeepsEveryField()
        OnUi(Sub()
                 Dim f As FormMain = StartWith(ThreePatterns)
                 ClickRow(f, 0)
                 ' Moving A down swaps it with B, and the selection follows it to row 1.
                 f.MenuFilePatternLower.PerformClick()
                 Assert.Equal({"B", "A", "C"}, PatternData.Take(3).Select(Function(p) p.PatternName).ToArray())
                 Assert.Equal(1, SelNo)
                 ' the moved pattern keeps ログ保存しない (LogOutut False)
                 Assert.False(PatternData(1).LogOutut)
                 Assert.False(PatternData(2).LogOutut)
                 ' The rewritten line still has eleven comma-separated fields.
                 Assert.Equal(11, PatternLines()(1).Split(","c).Length)

                 ' Down then up returns A to row 1, which leaves the order B, A, C again.
                 f.MenuFilePatternLower.PerformClick()
                 f.UpperButton.PerformClick()
                 Assert.Equal({"B", "A", "C"}, PatternData.Take(3).Select(Function(p) p.PatternName).ToArray())
                 ' DelSpace strips the spaces, and the commas are re-spaced, so the comparison
                 ' does not depend on how the program spaces its fields.
                 Assert.Equal("B, net, 127.0.0.1:21/pub, /dst/b, 127, 23, 59, False, 127.0.0.1:21, user, True", CommonModule.DelSpace(PatternLines()(0), False).Replace(",", ", "))
                 Assert.Equal("A,local,/src/a,/dst/a,42,3,5,False,,,False", CommonModule.DelSpace(PatternLines()(1), False))
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub ReadsTheFourLayoutsAndWritesThemBackAsElevenFields()
        OnUi(Sub()
                 ' L11, L10, L7 and L6 have 11, 10, 7 and 6 fields. After follows an empty line.
                 Dim f As FormMain = StartWith(
                     "L11, net, h:21/My Data, /t 1, 8, 1, 2, True, h:21, u, False" & vbLf &
                     "L10, local, /s, /t, 4, 5, 6, False, , " & vbLf &
                     "L7, local, /s7, /t7, -1, 0, True" & vbLf &
                     "L6, /s6, /t6, 9, 30, False" & vbLf &
                     vbLf & "After, local, /s, /t, 0, -1, -1, False, , , True" & vbLf)
                 ' Only four patterns are counted, so After, which comes after the empty line, is
                 ' not loaded.
                 Assert.Equal(4, BackupNo)
                 Assert.Equal("h:21/My Data", PatternData(0).SourceFolder)
                 Assert.Equal("/t 1", PatternData(0).TargetFolder)
                 Assert.Equal("u", PatternData(0).UserName)
                 Assert.False(PatternData(0).LogOutut)
                 ' L10 has no eleventh field, yet its log flag reads as True.
                 Assert.True(PatternData(1).LogOutut)
                 ' L7's -1 gives mask 0, and L6, which has no day field, gets 127. L6's 9 is read
                 ' as its hour.
                 Assert.Equal({8, 4, 0, 127}, PatternData.Take(4).Select(Function(p) p.DayOfWeek).ToArray())
                 Assert.Equal({-1, 9}, {PatternData(2).Hour, PatternData(3).Hour})
                 Assert.Equal({"net", "local", "local", "local"}, PatternData.Take(4).Select(Function(p) p.Type).ToArray())

                 ' Exit shows one message box, which OK answers, and the program writes the four
                 ' patterns back to the file.
                 Answer(Press(DialogResult.OK))
                 f.MenuFileExit.PerformClick()
                 Dim lines() As String = PatternLines()
                 Assert.Equal(4, lines.Length)
                 Assert.All(lines, Sub(l) Assert.Equal(11, l.Split(","c).Length))

                 ' The working folder is the same, so the restart rereads the rewritten file and
                 ' must find the same source, target and row order as before.
                 StartProgram()
                 Assert.Equal("h:21/My Data", PatternData(0).SourceFolder)
                 Assert.Equal("/t 1", PatternData(0).TargetFolder)
                 Assert.Equal("/s6", PatternData(3).SourceFolder)
                 CloseProgram()
             End Sub)
    End Sub

End Class
