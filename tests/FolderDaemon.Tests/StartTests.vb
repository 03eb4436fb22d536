''' <summary>J1 start, J2 tray and window, J18 help and version, J19 exit.</summary>
Public Class StartTests

    ''' <summary>
    ''' A first start in an empty folder reports the missing pattern file and creates all six data
    ''' files. A second start then reads the files written in between.
    ''' </summary>
    <Fact>
    Public Sub FirstStartCreatesTheDataFilesAndSecondStartReadsThem()
        OnUi(Sub()
                 NewWorkFolder()
                 ' The OK answer dismisses the one message the first start shows.
                 Answer(Press(DialogResult.OK))
                 Dim f As FormMain = StartProgram()
                 Assert.Equal("パターンファイルがありません。", Seen.Single())
                 For Each name As String In {"pattern.txt", "FolderDaemonLog.txt", "IgnoredFile.txt", "ErrorLogFile.txt", "FolderDaemon.ini", "AutoBackup.txt"}
                     Assert.True(File.Exists(DataFile(name)), name)
                 Next
                 CloseProgram()

                 File.WriteAllText(DataFile("pattern.txt"), "Docs, local, /tmp/a, /tmp/b, 127, 3, 4, True, , , False" & vbCrLf)
                 File.WriteAllText(DataFile("FolderDaemon.ini"), "[Program]" & vbCrLf & "NoDispForm=True" & vbCrLf)
                 ' No answers are queued, and Seen staying empty shows that the second start
                 ' raises no message.
                 Answer()
                 f = StartProgram()
                 Assert.Empty(Seen)
                 Assert.True(f.MenuSetupExecDispNo.Checked)
                 ' One pattern line gives BackupNo 1.
                 Assert.Equal(1, BackupNo)
                 Assert.Equal("Docs", PatternData(0).PatternName)
                 ' the start clears the done flags
                 Assert.False(PatternData(0).DoneFlag)
                 ' The load copies the ini just written into AutoBackup.txt.
                 Assert.Contains("NoDispForm=True", File.ReadAllText(DataFile("AutoBackup.txt")))
                 CloseProgram()
             End Sub)
    End Sub

    ''' <summary>
    ''' Closing the main window takes it off the taskbar and keeps the form alive. The ini is
    ''' written with the default log time of 60.
    ''' </summary>
    <Fact>
    Public Sub ClosingTheWindowHidesItAndWritesTheIni()
        OnUi(Sub()
                 NewWorkFolder()
                 Answer(Press(DialogResult.OK))
                 Dim f As FormMain = StartProgram()
                 ' The tray menu's open entry first puts the window on the taskbar, so the later
                 ' false value shows that the close changed it.
                 f.ContextMenuOpen.PerformClick()
                 Pump(300)
                 Assert.True(f.ShowInTaskbar)
                 f.Close()
                 Pump(100)
                 Assert.True(f.Visible)
                 Assert.False(f.IsDisposed)
                 Assert.False(f.ShowInTaskbar)
                 Assert.Contains("LogDisplayTimer=60", File.ReadAllText(DataFile("FolderDaemon.ini")))
                 ' the tray menu's exit asks, then ends
                 Answer(Press(DialogResult.OK))
                 f.ContextMenuExit.PerformClick()
                 Pump(100)
                 Assert.True(f.IsDisposed)
             End Sub)
    End Sub

    <Fact>
    Public Sub ExitAsksThenWritesThePatternsAndTheIniAndEnds()
        OnUi(Sub()
                 NewWorkFolder()
                 Answer(Press(DialogResult.OK))
                 Dim f As FormMain = StartProgram()
                 ' An in-memory pattern and a deleted ini let the test tell whether exit wrote
                 ' them; Cancel must leave both the form and the missing ini as they are.
                 PatternData(0) = New CommonModule.PatternDataType With {.PatternName = "New", .Type = "local", .SourceFolder = "/x", .TargetFolder = "/y", .Hour = -1, .Minute = -1}
                 BackupNo = 1
                 File.Delete(DataFile("FolderDaemon.ini"))
                 Answer(Press(DialogResult.Cancel))
                 f.MenuFileExit.PerformClick()
                 Pump(100)
                 Assert.False(f.IsDisposed)
                 Assert.False(File.Exists(DataFile("FolderDaemon.ini")))
                 Answer(Press(DialogResult.OK))
                 f.MenuFileExit.PerformClick()
                 Pump(100)
                 Assert.Equal("FolderDaemonを終了します。", Seen.Single())
                 Assert.True(f.IsDisposed)
                 ' Fields the pattern left unset are written as 0, False or empty, next to the -1
                 ' hour and minute it did set.
                 Assert.StartsWith("New, local, /x, /y, 0, -1, -1, False, , , False", File.ReadAllText(DataFile("pattern.txt")))
                 Assert.Contains("[Program]", File.ReadAllText(DataFile("FolderDaemon.ini")))
             End Sub)
    End Sub

    ''' <summary>
    ''' The viewer script writes its arguments to a file, and MONO_HELP_VIEWER points at it, so the
    ''' help page the program opens can be read back.
    ''' </summary>
    <Fact>
    Public Sub HelpOpensTheHelpPageAndVersionShowsTitleAndVersion()
        Dim viewer As String = Path.Combine(Path.GetTempPath(), "fdtest-viewer.sh")
        Dim opened As String = Path.Combine(Path.GetTempPath(), "fdtest-opened.txt")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > " & opened & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        ' A file left by an earlier run would let the check pass without help being opened.
        File.Delete(opened)
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        OnUi(Sub()
                 Dim dir As String = NewWorkFolder()
                 Directory.CreateDirectory("Help")
                 File.WriteAllText(Path.Combine(dir, "Help", "help.html"), "<html></html>")
                 Answer(Press(DialogResult.OK))
                 Dim f As FormMain = StartProgram()
                 f.MenuHelpHelp.PerformClick()
                 Pump(500)
                 Assert.Contains("help.html", File.ReadAllText(opened))
                 Answer(Press(DialogResult.OK))
                 f.MenuHelpAbout.PerformClick()
                 Pump(100)
                 ' The version message is the program name followed by a four-part numeric
                 ' version.
                 Assert.Matches("^FolderDaemon \d+\.\d+\.\d+\.\d+$", Seen.Single())
                 CloseProgram()
             End Sub)
    End Sub

End Class
