''' <summary>J9 network run, J10 scheduled run, J11 FTP hosts, J12 FTP folder browsing.</summary>
Public Class NetTests
    Implements IClassFixture(Of FtpServer)

    ''' <summary>
    ''' Set once by the constructor from the class fixture, so every test in this class talks to the
    ''' same FtpServer instance and reads its Address, Root and HostIni from it.
    ''' </summary>
    Private ReadOnly Ftp As FtpServer

    Public Sub New(ByVal server As FtpServer)
        Ftp = server
    End Sub

    ''' <summary>
    ''' Builds one eleven-field pattern line ending in LF: name, the type net, the server's /pub
    ''' folder as source, the target, the day mask, hour, minute, a flag, the host, the fixture's
    ''' user, and True. With the defaults 0, -1, -1 the pattern has no day and no time; the
    ''' scheduled tests pass a mask and the current hour and minute instead.
    ''' </summary>
    Private Function NetPattern(ByVal name As String, ByVal target As String, Optional ByVal days As Integer = 0, Optional ByVal hour As Integer = -1, Optional ByVal minute As Integer = -1) As String
        Return name & ", net, " & Ftp.Address & "/pub, " & target & ", " & days & ", " & hour & ", " & minute & ", False, " & Ftp.Address & ", " & FtpServer.User & ", True" & vbLf
    End Function

    ''' <summary>As a new process starts: no host looked up yet.</summary>
    Private Shared Sub FreshProcess()
        ' These module fields keep the last host looked up for the whole test process, so clearing
        ' them stops one test from running on credentials that an earlier test left behind.
        FTP_RootAddress = ""
        FTP_UserName = ""
        FTP_Password = ""
    End Sub

    ''' <summary>Waits until the next minute when this one is nearly over.</summary>
    Private Shared Sub AvoidMinuteEnd()
        ' Scheduled tests read Date.Now once and then wait for Timer1, so the minute must not roll
        ' over in between. At second 55 this sleeps (61 - 55) = 6 seconds and resumes at about
        ' second 1 of the next minute.
        If Date.Now.Second >= 50 Then Threading.Thread.Sleep((61 - Date.Now.Second) * 1000)
    End Sub

    <Fact>
    Public Sub RunningANetworkPatternDownloadsNewAndChangedFilesOnly()
        OnUi(Sub()
                 FreshProcess()
                 Dim dir As String = NewWorkFolder()
                 Dim dst As String = Path.Combine(dir, "dst")
                 Directory.CreateDirectory(dst)
                 ' Both patterns download the same /pub folder: row 0 into an absolute temp path,
                 ' and row 1 into a C:\ path that resolves under the working folder. The ini text
                 ' from the fixture supplies the host the program reads at start.
                 Dim f As FormMain = StartWith(NetPattern("Net", dst) & NetPattern("Drive", "C:\netbak"), Ftp.HostIni())
                 ' OK in the host dialog keeps the chosen host's password for the session
                 Answer(Fill(Of FTPSetupDialog)(Sub(d) Return, Function(d) d.OK_Button))
                 f.MenuSetupHost.PerformClick()
                 Pump(100)
                 ' The asserts that follow have no Pump before them, so the test relies on
                 ' ExecButton finishing the whole transfer inside the click.
                 ClickRow(f, 0)
                 f.ExecButton.PerformClick()
                 ' a.txt arrives with CRLF line ends, as the later change to "changed" plus LF
                 ' also shows, while b.bin must match the server copy byte for byte and c.log
                 ' shows that subfolders are copied too.
                 Assert.Equal("line1" & vbCrLf & "line2" & vbCrLf, File.ReadAllText(Path.Combine(dst, "a.txt")))
                 Assert.Equal(File.ReadAllBytes(Path.Combine(Ftp.Root, "pub", "b.bin")), File.ReadAllBytes(Path.Combine(dst, "b.bin")))
                 Assert.Equal("log" & vbCrLf, File.ReadAllText(Path.Combine(dst, "sub", "c.log")))
                 Assert.Contains(File.ReadAllLines(DataFile("LogData.txt")), Function(l) l.Contains("Copy Files= 3"))

                 ' Nothing changed on the server, so the second run must skip all three files and
                 ' copy or update none.
                 f.ExecButton.PerformClick()
                 Assert.Contains(File.ReadAllLines(DataFile("LogData.txt")), Function(l) l.Contains("Update Files= 0  Copy Files= 0  Skip Files = 3"))

                 File.WriteAllText(Path.Combine(Ftp.Root, "pub", "a.txt"), "changed" & vbLf)
                 ' The newer timestamp makes the server copy of a.txt count as changed, so the
                 ' third run updates it and logs the line prefixed with the update mark and the
                 ' full remote path.
                 File.SetLastWriteTime(Path.Combine(Ftp.Root, "pub", "a.txt"), Date.Now.AddMinutes(5))
                 f.ExecButton.PerformClick()
                 Assert.Equal("changed" & vbCrLf, File.ReadAllText(Path.Combine(dst, "a.txt")))
                 Assert.Contains(File.ReadAllLines(DataFile("LogData.txt")), Function(l) l.StartsWith("更新　" & Ftp.Address & "/pub/a.txt"))

                 ' a target typed as C:\… lies under the start folder, as the data folder does
                 ClickRow(f, 1)
                 f.ExecButton.PerformClick()
                 ' Only c.log is checked here, which proves that the sub folder was recreated
                 ' under the working folder's C: directory.
                 Assert.Equal("log" & vbCrLf, File.ReadAllText(Path.Combine(Environment.CurrentDirectory, "C:", "netbak", "sub", "c.log")))
                 CloseProgram()

                 ' a wrong password ends in the error log
                 FreshProcess()
                 ' FreshProcess ran first, so the restarted form has to take the host password
                 ' from this ini, and the server refuses it.
                 File.WriteAllText(DataFile("FolderDaemon.ini"), Ftp.HostIni("wrong"))
                 f = StartProgram()
                 ClickRow(f, 0)
                 f.ExecButton.PerformClick()
                 ' The error line names the pattern and the DoPattern step and carries the FTP 530
                 ' reply. The character class keeps the match inside one line of the log.
                 Assert.Matches("Net by DoPattern [^\r\n]*530", File.ReadAllText(DataFile("ErrorLogFile.txt")))
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub PatternsDueThisMinuteRunOnceFromTheScheduleAndOthersDoNot()
        OnUi(Sub()
                 FreshProcess()
                 ' Called before now is read, so the hour and minute written into the patterns
                 ' below stay current while the timer runs.
                 AvoidMinuteEnd()
                 Dim dir As String = NewWorkFolder()
                 Directory.CreateDirectory(Path.Combine(dir, "src"))
                 File.WriteAllText(Path.Combine(dir, "src", "x.txt"), "x")
                 For Each d As String In {"local", "net", "other"}
                     Directory.CreateDirectory(Path.Combine(dir, d))
                 Next
                 Dim now As Date = Date.Now
                 ' The masks use bit DayOfWeek with Sunday as bit 0. On a Wednesday (3) today is 1
                 ' << 3 = 8. On a Saturday (6), tomorrow wraps to (6 + 1) Mod 7 = 0, so its mask
                 ' is 1.
                 Dim today As Integer = 1 << now.DayOfWeek, tomorrow As Integer = 1 << ((now.DayOfWeek + 1) Mod 7)
                 ' All three patterns are due at this hour and minute. Local is due on today's bit
                 ' and Net on 127, which sets all seven day bits. Other is due only tomorrow, so
                 ' it must not run. The ini turns off log appending and appends the host section.
                 Dim f As FormMain = StartWith(
                     "Local, local, " & dir & "/src, " & dir & "/local, " & today & ", " & now.Hour & ", " & now.Minute & ", True, , , True" & vbLf &
                     NetPattern("Net", dir & "/net", 127, now.Hour, now.Minute) &
                     "Other, local, " & dir & "/src, " & dir & "/other, " & tomorrow & ", " & now.Hour & ", " & now.Minute & ", False, , , True" & vbLf,
                     "[Program]" & vbLf & "LogAppendFlag=False" & vbLf & Ftp.HostIni())
                 ' Nothing is clicked: the runs can only come from Timer1 ticking during this
                 ' pump.
                 Pump(1500)
                 ' the last-run log and the overwritten log both hold the lines of both runs
                 For Each logFile As String In {"LogData.txt", "FolderDaemonLog.txt"}
                     Dim lines() As String = File.ReadAllLines(DataFile(logFile))
                     ' Local is the first line in both files, so the logs were overwritten rather
                     ' than appended, and they still hold Net's lines from the same tick.
                     Assert.Equal("Local", lines(0))
                     Assert.Contains("Net", lines)
                 Next
                 Assert.True(File.Exists(Path.Combine(dir, "local", "x.txt")))
                 Assert.True(File.Exists(Path.Combine(dir, "net", "a.txt")))
                 Assert.False(File.Exists(Path.Combine(dir, "other", "x.txt")))
                 ' DoneFlag is set only on the two patterns that ran. Other keeps False because
                 ' its day bit is tomorrow's.
                 Assert.Equal({True, True, False}, PatternData.Take(3).Select(Function(p) p.DoneFlag).ToArray())

                 ' done patterns do not run again in the same minute
                 File.Delete(Path.Combine(dir, "local", "x.txt"))
                 ' A 100 ms interval gives several more ticks in the same minute. Deleting x.txt
                 ' first means any second run of Local would make the file appear again.
                 f.Timer1.Interval = 100
                 Pump(500)
                 Assert.False(File.Exists(Path.Combine(dir, "local", "x.txt")))
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub AScheduledNetworkPatternWithoutItsHostLogsItsOwnName()
        OnUi(Sub()
                 FreshProcess()
                 AvoidMinuteEnd()
                 Dim now As Date = Date.Now
                 Dim target As String = NewWorkFolder()
                 ' The two missing-host errors in this run each show one message box, and both are
                 ' answered with OK.
                 Answer(Press(DialogResult.OK), Press(DialogResult.OK))
                 ' Lost runs after Net in the same tick, and must not take Net's user and password
                 Dim f As FormMain = StartWith(
                     NetPattern("Net", target, 127, now.Hour, now.Minute) &
                     "Lost, net, missing:21/pub, /tmp, 127, " & now.Hour & ", " & now.Minute & ", False, missing:21, u, True" & vbLf,
                     Ftp.HostIni())
                 ' Net and Lost are both due now, and Lost sits in the row after Net, so both run
                 ' in one tick. Lost's host missing:21 is absent from the ini.
                 Pump(1500)
                 Dim errors() As String = File.ReadAllLines(DataFile("ErrorLogFile.txt"))
                 ' Both entries name Lost. The first comes from the run and the last is tagged
                 ' Timer1, so neither entry borrows Net's name or Net's host.
                 Assert.EndsWith(" Lost バックアップ先のホストがありません。", errors(0))
                 Assert.Equal("Lost by Timer1 バックアップ元のホストがありません", errors.Last())
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub HostsAreAddedEditedAndDeletedWithTheirPasswordsKeptEncrypted()
        OnUi(Sub()
                 Dim f As FormMain = StartWith("")
                 Dim add As Func(Of FTPSetupDialog, Button) = Function(d) d.AddButton
                 ' Each use builds a handler that types a host, user and password and clicks
                 ' AddButton. Invalid entries raise a message box, which the Press after them
                 ' closes before the host dialog gets its next handler.
                 Dim entries = Function(host As String, user As String, pw As String) _
                     Fill(Of FTPSetupDialog)(Sub(d)
                                                 d.HostNameCombo.Text = host
                                                 d.UserNameText.Text = user
                                                 d.PassWordText.Text = pw
                                             End Sub, add)
                 ' The host is rejected first in full-width letters, then the user empty and in
                 ' Japanese, then the password empty and in full-width. Only the h:21, u, pw entry
                 ' is added. The edit then changes its password, Yes confirms it, and OK closes
                 ' the dialog with h:21 chosen.
                 Answer(entries("ｈｏｓｔ", "u", "p"), Press(DialogResult.OK),
                        entries("h:21", "", "p"), Press(DialogResult.OK),
                        entries("h:21", "ユーザ", "p"), Press(DialogResult.OK),
                        entries("h:21", "u", ""), Press(DialogResult.OK),
                        entries("h:21", "u", "ｐｗ"), Press(DialogResult.OK),
                        entries("h:21", "u", "pw"),
                        Fill(Of FTPSetupDialog)(Sub(d) d.PassWordText.Text = "longer-password", Function(d) d.EditButton), Press(DialogResult.Yes),
                        Fill(Of FTPSetupDialog)(Sub(d) d.HostNameCombo.Text = "h:21", Function(d) d.OK_Button))
                 f.MenuSetupHost.PerformClick()
                 Pump(100)
                 ' The host dialog's own title is filtered out, so only the six message-box texts
                 ' remain, in the order the entries above raised them.
                 Assert.Equal({"ホスト名が不正です。", "ユーザ名を入力してください。", "ユーザ名が不正です。", "パスワードを入力してください。",
                               "パスワードは半角英数字です。", "このホスト名はすでに登録されています。変更しますか？"}, Seen.Where(Function(t) t <> "FTPホスト名設定").ToArray())
                 ' The edit replaced the existing h:21 entry instead of adding a second one.
                 Assert.Equal(1, FTPcounts)
                 Assert.Equal("h:21", f.LabelHostName.Text)

                 ' キャンセル puts back the hosts as they were, count and passwords included
                 Dim hostsShown As Integer
                 ' This session changes the password and adds h2:21, then cancels. The next
                 ' session counts the hosts its combo lists to check that both changes were
                 ' undone.
                 Answer(Fill(Of FTPSetupDialog)(Sub(d) d.PassWordText.Text = "changed", Function(d) d.EditButton), Press(DialogResult.Yes),
                        entries("h2:21", "u", "pw"),
                        Fill(Of FTPSetupDialog)(Sub(d) Return, Function(d) d.Cancel_Button))
                 f.MenuSetupHost.PerformClick()
                 Pump(100)
                 Answer(Fill(Of FTPSetupDialog)(Sub(d) hostsShown = d.HostNameCombo.Items.Count, Function(d) d.Cancel_Button))
                 f.MenuSetupHost.PerformClick()
                 Pump(100)
                 Assert.Equal(1, hostsShown)
                 CloseProgram()
                 ' The saved ini holds one host at index 0 and does not contain the password in
                 ' plain text.
                 Dim ini As String = File.ReadAllText(DataFile("FolderDaemon.ini"))
                 Assert.Contains("FTPcounts=1", ini)
                 Assert.DoesNotContain("FTP_RootAddress(1)", ini)
                 Assert.Contains("FTP_RootAddress(0)=h:21", ini)
                 Assert.DoesNotContain("longer-password", ini)

                 f = StartProgram()
                 ' After a restart the in-memory entry holds the plain password again, so the
                 ' value stored in the ini is turned back into it on load.
                 Assert.Equal("longer-password", FTP_Info(0).PassWord)
                 ' Delete asks for confirmation, which Yes accepts. OK then saves, leaving no
                 ' hosts.
                 Answer(Fill(Of FTPSetupDialog)(Sub(d) Return, Function(d) d.DeleteButton), Press(DialogResult.Yes),
                        Fill(Of FTPSetupDialog)(Sub(d) Return, Function(d) d.OK_Button))
                 f.MenuSetupHost.PerformClick()
                 Pump(100)
                 Assert.Equal(0, FTPcounts)
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub TheFolderDialogListsTheHostsFoldersToOpenGoUpAndSelect()
        OnUi(Sub()
                 FreshProcess()
                 Dim f As FormMain = StartWith("")
                 Dim listed As New List(Of String)
                 Dim chosen As String = Nothing
                 ' Returns a handler for the folder dialog. A one-shot timer waits 300 ms so the
                 ' listing can load, then records the folder names shown and clicks row row at y =
                 ' 2 + row × (font height × 1.2). Row -1 clicks nothing. Last it presses the
                 ' chosen menu item.
                 Dim browse = Function(pick As Func(Of ShowNetFoldersDialog, ToolStripMenuItem), row As Integer) _
                     New Action(Of Form)(Sub(d)
                                             Dim t As New Timer With {.Interval = 300, .Enabled = True}
                                             AddHandler t.Tick, Sub()
                                                                    t.Enabled = False
                                                                    Dim dialog As ShowNetFoldersDialog = CType(d, ShowNetFoldersDialog)
                                                                    listed.Add(String.Join(",", NetFolders.Select(Function(n) n.Name)))
                                                                    If row >= 0 Then ClickAt(dialog.PictureBox1, 2 + row * CInt(myFont.Height * 1.2))
                                                                    pick(dialog).PerformClick()
                                                                End Sub
                                         End Sub)
                 ' with no host yet, network asks for one; the host it shows is not yet chosen in the list
                 Answer(Sub(d) d.BeginInvoke(New Action(Sub() CType(d, MakePatternDialog).NetworkRadioButton.Checked = True)), Press(DialogResult.OK),
                        Fill(Of FTPSetupDialog)(Sub(d)
                                                    ' The fixture's real address and credentials let the
                                                    ' host be added, so the later browse can reach the
                                                    ' server.
                                                    d.HostNameCombo.Text = Ftp.Address
                                                    d.UserNameText.Text = FtpServer.User
                                                    d.PassWordText.Text = FtpServer.Password
                                                End Sub, Function(d) d.AddButton),
                        Fill(Of FTPSetupDialog)(Sub(d) Return, Function(d) d.OK_Button),
                        Fill(Of MakePatternDialog)(Sub(d) Return, Function(d) d.ButtonSource), Press(DialogResult.OK),
                        Fill(Of MakePatternDialog)(Sub(d) d.ComboBox1.SelectedIndex = 0, Function(d) d.ButtonSource),
                        browse(Function(d) d.MenuOpen, 0),
                        browse(Function(d) d.MenuUpper, -1),
                        browse(Function(d) d.MenuSelect, 0),
                        Fill(Of MakePatternDialog)(Sub(d) chosen = d.TextSource.Text, Function(d) d.Cancel_Button))
                 ' The whole script above runs inside this click: network is chosen, a host is
                 ' added, and the folder dialog is opened and browsed.
                 f.MenuFilePattern.PerformClick()
                 Pump(100)
                 Assert.Contains("FTPアドレスの指定が不正です。", Seen)
                 ' Each entry is the listing seen before that menu click: the root shows pub, Open
                 ' on pub shows sub, and Upper returns to the root, where pub is selected.
                 Assert.Equal({"pub", "sub", "pub"}, listed.ToArray())
                 Assert.Equal(Ftp.Address & "/pub", chosen)
                 CloseProgram()
             End Sub)
    End Sub

    <Fact>
    Public Sub SetNetFolderListReadsFilesAndFoldersOfAUnixListing()
        ' The listing covers a folder name with a space, the "." entry, a file dated with a year
        ' instead of a time, and a symbolic link.
        Dim listing As String =
            "drwxr-xr-x   2 ftp      ftp          4096 Dec 15 09:05 My Folder" & vbCrLf &
            "drwxr-xr-x   2 ftp      ftp          4096 Dec 15 09:05 ." & vbCrLf &
            "-rw-r--r--   1 ftp      ftp           123 Jan 02  2024 report 1.txt" & vbCrLf &
            "lrwxrwxrwx   1 ftp      ftp             7 Mar  3 10:00 link" & vbCrLf
        Dim all() As CommonModule.FolderType = FTPModule.SetNetFolderList("h:21/pub", listing, False, 2)
        ' "." is dropped, and names after the time or year column are kept whole, spaces included.
        Assert.Equal({"My Folder", "report 1.txt", "link"}, all.Select(Function(e) e.Name).ToArray())
        ' The folder gets size -1, while the file and the link keep the sizes from the listing.
        Assert.Equal({-1L, 123L, 7L}, all.Select(Function(e) e.Size).ToArray())
        ' Entries dated with a year and no time give that date at midnight.
        Assert.Equal(New Date(2024, 1, 2), all(1).LastAccess)
        Assert.Equal("-rw-r--r--", all(1).Attribute)
        Assert.All(all, Sub(e)
                            ' Every entry carries the folder path and the layer depth that were
                            ' passed in, not values parsed from the listing.
                            Assert.Equal("h:21/pub", e.Folder)
                            Assert.Equal(2, e.LayerDepth)
                        End Sub)
        ' With True as the third argument only directories are returned, so neither the file nor
        ' the link is kept.
        Assert.Equal({"My Folder"}, FTPModule.SetNetFolderList("h:21/pub", listing, True, 0).Select(Function(e) e.Name).ToArray())
        ' A listing with only its total line yields no entries.
        Assert.Empty(FTPModule.SetNetFolderList("h:21/pub", "total 0" & vbCrLf, False, 0))
    End Sub

End Class
