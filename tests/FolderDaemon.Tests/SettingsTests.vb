''' <summary>J15 options, J16 settings backup and restore, J17 automatic ini backup.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' Moves every menu option and both check boxes away from how they start, restarts, and checks
    ''' that each came back from the ini. It then moves them back and restarts again, so both values
    ''' of each option are read back.
    ''' </summary>
    <Fact>
    Public Sub EachOptionIsInTheIniAfterARestart()
        OnUi(Sub()
                 Dim f As FormMain = StartWith("")
                 f.MenuSetupExecDispNo.PerformClick()
                 f.MenuSetupLogFileAppend.PerformClick()
                 f.MenuErrorSkip.PerformClick()
                 f.MenuSetupOptionYes.PerformClick()
                 f.CheckBox1.Checked = False
                 f.CheckBox2.Checked = True
                 Dim chosenLog As String = Path.Combine(Environment.CurrentDirectory, "mylog.txt")
                 ' The chosen path is queued for the save dialog that the log file button opens.
                 Answer(ChooseFile(f.SaveFileDialog1, chosenLog))
                 f.ButtonRefferLog.PerformClick()
                 Pump(100)
                 Assert.Equal(chosenLog, LogFileName)
                 Assert.Equal(chosenLog, f.TextLogFile.Text)

                 f = StartProgram()
                 ' Each option is a pair of menu entries, so each check also requires the other
                 ' entry of the pair to be cleared.
                 Assert.True(f.MenuSetupExecDispNo.Checked And Not f.MenuSetupExecDispYes.Checked)
                 Assert.True(f.MenuSetupLogFileAppend.Checked And Not f.MenuSetupLogFileOverWrite.Checked)
                 Assert.True(f.MenuErrorSkip.Checked And Not f.MenuErrorNotify.Checked)
                 Assert.True(f.MenuSetupOptionYes.Checked And Not f.MenuSetupOptionNo.Checked)
                 Assert.False(f.CheckBox1.Checked)
                 Assert.True(f.CheckBox2.Checked)
                 ' the log file choice lasts for the run
                 Assert.EndsWith("FolderDaemonLog.txt", LogFileName)

                 f.MenuSetupExecDispYes.PerformClick()
                 f.MenuSetupLogFileOverWrite.PerformClick()
                 f.MenuErrorNotify.PerformClick()
                 f.MenuSetupOptionNo.PerformClick()
                 ' Setting the options back and restarting shows that the first values were not
                 ' stuck in the ini.
                 f = StartProgram()
                 Assert.True(f.MenuSetupExecDispYes.Checked And f.MenuSetupLogFileOverWrite.Checked And f.MenuErrorNotify.Checked And f.MenuSetupOptionNo.Checked)
                 CloseProgram()
             End Sub)
    End Sub

    ''' <summary>
    ''' Saves the patterns and the ini to one file, clears both, and restores them from it. It then
    ''' offers two malformed files and checks that each is refused without touching what it would
    ''' have replaced.
    ''' </summary>
    <Fact>
    Public Sub BackupThenRestoreBringsBackPatternsAndIniAndABadFileIsRefused()
        OnUi(Sub()
                 Dim f As FormMain = StartWith("A, local, /s, /t, 127, 1, 2, True, , , True" & vbLf)
                 ' NoDispForm=True is not the starting value, so finding it in the backup and
                 ' again after the restore proves that the ini section travels with the patterns.
                 f.MenuSetupExecDispNo.PerformClick()
                 Dim backup As String = Path.Combine(Environment.CurrentDirectory, "settings.txt")
                 Answer(ChooseFile(f.SaveFileDialog1, backup), Press(DialogResult.OK))
                 f.MenuSetupPatternBackup.PerformClick()
                 Pump(100)
                 Assert.Equal("設定を保存しました", Seen.Last())
                 ' The backup starts with a "Pattern Data" header and carries the ini under an
                 ' "iniFile Data" line.
                 Dim saved() As String = File.ReadAllLines(backup)
                 Assert.Equal("Pattern Data", saved(0))
                 Assert.Contains("iniFile Data", saved)
                 Assert.Contains("NoDispForm=True", saved)

                 ' Emptying the pattern file and flipping the option back make the restore's
                 ' effect visible: one pattern named A, and the No entry checked again.
                 File.WriteAllText(DataFile("pattern.txt"), "")
                 f.MenuSetupExecDispYes.PerformClick()
                 Answer(ChooseFile(f.OpenFileDialog1, backup), Press(DialogResult.OK))
                 f.MenuSetupPatternRecover.PerformClick()
                 Pump(100)
                 Assert.Equal("設定を復元しました", Seen.Last())
                 Assert.Equal(1, BackupNo)
                 Assert.Equal("A", PatternData(0).PatternName)
                 Assert.True(f.MenuSetupExecDispNo.Checked)
                 Assert.Contains("NoDispForm=True", File.ReadAllText(DataFile("FolderDaemon.ini")))

                 ' a refused file leaves the file that its header guards as it was
                 Dim patterns As String = File.ReadAllText(DataFile("pattern.txt"))
                 Dim ini As String = File.ReadAllText(DataFile("FolderDaemon.ini"))
                 Dim bad As String = Path.Combine(Environment.CurrentDirectory, "bad.txt")
                 ' This file has a pattern line but no "Pattern Data" header.
                 File.WriteAllText(bad, "B, local, /s, /t, 127, 1, 2, True, , , True" & vbLf)
                 Answer(ChooseFile(f.OpenFileDialog1, bad), Press(DialogResult.OK))
                 f.MenuSetupPatternRecover.PerformClick()
                 Pump(100)
                 Assert.Equal("不正なバックアップファイルです。", Seen.Last())
                 Assert.Equal(patterns, File.ReadAllText(DataFile("pattern.txt")))
                 ' This file has the pattern header and a pattern but no "iniFile Data" line
                 ' before its ini text; it is also refused, and the ini is left unchanged.
                 File.WriteAllLines(bad, {"Pattern Data", "A, local, /s, /t, 127, 1, 2, True, , , True", "", "[Program]"})
                 Answer(ChooseFile(f.OpenFileDialog1, bad), Press(DialogResult.OK))
                 f.MenuSetupPatternRecover.PerformClick()
                 Pump(100)
                 Assert.Equal("不正なバックアップファイルです。", Seen.Last())
                 Assert.Equal(ini, File.ReadAllText(DataFile("FolderDaemon.ini")))
                 CloseProgram()
             End Sub)
    End Sub

    ''' <summary>
    ''' Checks that each start copies the ini to AutoBackup.txt. It also checks that a start whose
    ''' ini lacks the host named by a net pattern takes the host list back from that copy.
    ''' </summary>
    <Fact>
    Public Sub TheIniIsCopiedAtEachLoadAndRestoredWhenNetworkPatternsHaveNoHost()
        OnUi(Sub()
                 Dim f As FormMain = StartWith("N, net, h:21/pub, /t, 0, -1, -1, False, h:21, u, True" & vbLf)
                 ' The password is stored encrypted with the same function and key the program
                 ' uses, so loading it should give back "pw".
                 Dim hosts As String = "[Network]" & vbLf & "FTPcounts=1" & vbLf & "FTP_RootAddress(0)=h:21" & vbLf & "FTP_UserName(0)=u" & vbLf &
                     "FTP_Password(0)=" & FTPModule.EncryptString("pw", myPassWord) & vbLf & "FTP_WordCounts(0)=2" & vbLf
                 ' The program is closed before the ini is written, so anything written on exit
                 ' cannot replace the test's text before the next start reads it.
                 CloseProgram()
                 File.WriteAllText(DataFile("FolderDaemon.ini"), hosts)
                 f = StartProgram()
                 ' The copy must match the ini as loaded, apart from a byte order mark at its
                 ' start.
                 Assert.Equal(hosts, File.ReadAllText(DataFile("AutoBackup.txt")).TrimStart(ChrW(&HFEFF)))

                 CloseProgram()
                 ' This ini has no Network section, while pattern N still names host h:21.
                 File.WriteAllText(DataFile("FolderDaemon.ini"), "[Program]" & vbLf)
                 f = StartProgram()
                 ' One host loaded and its password decrypted show that the entry came from
                 ' AutoBackup.txt, and the ini is written back with it.
                 Assert.Equal(1, FTPcounts)
                 Assert.Equal("pw", FTP_Info(0).PassWord)
                 Assert.Contains("FTP_RootAddress(0)=h:21", File.ReadAllText(DataFile("FolderDaemon.ini")))
                 CloseProgram()
             End Sub)
    End Sub

End Class
