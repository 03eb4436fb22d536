' Handles a click on the pattern list drawn in PictureBox1: it works out the clicked row, redraws
' the visible rows with that row highlighted, copies the selected PatternData entry into the
' detail controls and enables the commands that suit the selection and its position. The other
' half saves and restores program flags and FTP account entries in an INI file through GetIni and
' PutIni, which wrap the Windows profile-string API. BtoS and StoB turn booleans into the text
' "True" or "False" and back. WriteIniFile and ReadIniFile use the same section and key names, so
' a read restores what a write stored, including FTP_Address, which a click sets from the selected
' source folder.
Option Strict Off
Option Explicit On
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick

        ' Row k is drawn from k * LineHeight down to the next row, so integer division finds it.
        ' For example, with LineHeight 20 and DispTop 0, e.Y = 39 gives row 1.
        SelNo = e.Y \ LineHeight + DispTop

        ' A click below the last pattern clears the selection: SelNo becomes -1, the details are
        ' blanked and every command that needs a selection is disabled, so no later handler sees
        ' an index past the end of PatternData.
        If SelNo >= BackupNo Then
            SelNo = -1
            Label8.Visible = False
            Panel5.Visible = False
            TextSource.Text = ""
            TextTarget.Text = ""
            TextAuto.Text = ""
            TextHour.Text = ""
            TextMinute.Text = ""

            Panel1.Enabled = False
            Panel4.Enabled = False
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
        End If
        Dim g As Graphics
        g = PictureBox1.CreateGraphics()
        g.Clear(System.Drawing.Color.White)

        Dim i As Integer, j As Integer, x_pos As Integer, y_pos As Integer
        x_pos = 5
        y_pos = 0
        ' Only rows from DispTop to the last pattern are drawn; each one advances y_pos by the
        ' font height.
        For i = DispTop To BackupNo - 1

            If i = SelNo Then
                ' 選択されている時は青く塗り潰す 
                g.FillRectangle(Brushes.Blue, 1, y_pos, PictureBox1.Width - 4, LineHeight)
                g.DrawString(PatternData(i).PatternName, myFont, Brushes.White, x_pos, y_pos)

                ' A "local" pattern shows Label8 only; any other type shows Panel5 with the stored
                ' host and user name.
                If PatternData(i).Type = "local" Then
                    Label8.Visible = True
                    Panel5.Visible = False
                Else
                    Label8.Visible = False
                    Panel5.Visible = True
                    LabelHostName.Text = PatternData(i).RootAddress
                    LabelUserName.Text = PatternData(i).UserName

                End If
                TextSource.Text = PatternData(i).SourceFolder
                TextTarget.Text = PatternData(i).TargetFolder
                ' The selected source folder, with line breaks stripped by DelCRLF, becomes
                ' FTP_Address, which WriteIniFile later saves under Network.
                FTP_Address = DelCRLF(TextSource.Text)
                ' A negative Hour marks a pattern with no scheduled run, so the schedule panels
                ' are disabled; zero or more shows the time and the done or pending state.
                If PatternData(i).Hour >= 0 Then
                    TextAuto.Text = "する"
                    TextHour.Text = Format$(PatternData(i).Hour)
                    TextMinute.Text = Format$(PatternData(i).Minute)

                    If PatternData(i).DoneFlag = True Then
                        Label5.Text = "処理済み"
                    Else
                        Label5.Text = "未処理"
                    End If

                    ' All day labels are reset first, so only the days set in this pattern end up
                    ' enabled.
                    EveryDayLabel.Enabled = False
                    SunLabel.Enabled = False
                    MonLabel.Enabled = False
                    TueLabel.Enabled = False
                    WedLabel.Enabled = False
                    ThuLabel.Enabled = False
                    FriLabel.Enabled = False
                    SatLabel.Enabled = False
                    ' The value 127 is handled on its own and enables only the every-day label;
                    ' any other value enables one label for each day constant whose bitwise And
                    ' with DayOfWeek is nonzero.
                    If PatternData(i).DayOfWeek = 127 Then
                        EveryDayLabel.Enabled = True
                    Else
                        If PatternData(i).DayOfWeek And Sunday Then SunLabel.Enabled = True
                        If PatternData(i).DayOfWeek And Monday Then MonLabel.Enabled = True
                        If PatternData(i).DayOfWeek And Tuesday Then TueLabel.Enabled = True
                        If PatternData(i).DayOfWeek And Wednesday Then WedLabel.Enabled = True
                        If PatternData(i).DayOfWeek And Thursday Then ThuLabel.Enabled = True
                        If PatternData(i).DayOfWeek And Friday Then FriLabel.Enabled = True
                        If PatternData(i).DayOfWeek And Saturday Then SatLabel.Enabled = True
                    End If
                    Panel1.Enabled = True
                    Panel4.Enabled = True

                Else
                    TextAuto.Text = "しない"
                    Panel1.Enabled = False
                    Panel4.Enabled = False
                End If
                If PatternData(i).LogOutut = True Then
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
            Else
                g.DrawString(PatternData(i).PatternName, myFont, Brushes.Black, x_pos, y_pos)
            End If
            y_pos = y_pos + myFont.Height
        Next i
        ' The Graphics object from CreateGraphics is released once all rows are drawn.
        g.Dispose()

        MenuFilePatternUpper.Enabled = False
        MenuFilePatternLower.Enabled = False
        UpperButton.Enabled = False
        LowerButton.Enabled = False
        ' Move-up is allowed only if the selection is not the first pattern, and move-down only if
        ' it is not the last. For example, with BackupNo 3 and SelNo 2, up is enabled and down
        ' stays disabled; with SelNo -1 both stay off.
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

    End Sub
    Private Sub WriteIniFile()
        ' Any failing statement is skipped and the remaining keys are still written.
        On Error Resume Next
        Dim strRegister As String, Keyname As String, i As Integer
        ' Parameter Write
        strRegister = BtoS(LogAppendFlag)
        PutIni("Program", "LogAppendFlag", strRegister, IniFileName)
        strRegister = BtoS(NoDispForm)
        PutIni("Program", "NoDispForm", strRegister, IniFileName)
        strRegister = BtoS(LogAll)
        PutIni("Program", "LogAll", strRegister, IniFileName)
        strRegister = BtoS(NoLogsFlag)
        PutIni("Program", "NoLogsFlag", strRegister, IniFileName)
        strRegister = Format$(LogDisplayTimer)
        PutIni("Program", "LogDisplayTimer", strRegister, IniFileName)
        strRegister = BtoS(SkipErrorFlag)
        PutIni("Program", "SkipErrorFlag", strRegister, IniFileName)
        strRegister = BtoS(DebugOut)
        PutIni("Program", "DebugOut", strRegister, IniFileName)

        ' FTPcounts Write
        strRegister = Format$(FTPcounts)
        PutIni("Network", "FTPcounts", strRegister, IniFileName)
        ' Each account is stored under indexed keys such as FTP_UserName(0), which ReadIniFile
        ' rebuilds with the same Format$(i) pattern.
        If FTPcounts > 0 Then
            For i = 0 To (FTPcounts - 1)
                ' FTP Address 
                Keyname = "FTP_RootAddress(" & Format$(i) & ")"
                strRegister = FTP_Info(i).RootAddress
                PutIni("Network", Keyname, strRegister, IniFileName)

                Keyname = "FTP_UserName(" & Format$(i) & ")"
                strRegister = FTP_Info(i).UserName
                PutIni("Network", Keyname, strRegister, IniFileName)

                Keyname = "FTP_Password(" & Format$(i) & ")"
                ' Only the encrypted form of the password is written, together with the WordCount
                ' that ReadIniFile passes back to DecryptString.
                strRegister = FTP_Info(i).CryptedPW
                PutIni("Network", Keyname, strRegister, IniFileName)

                Keyname = "FTP_WordCounts(" & Format$(i) & ")"
                strRegister = FTP_Info(i).WordCount.ToString
                PutIni("Network", Keyname, strRegister, IniFileName)
            Next i
        End If

        ' Information
        strRegister = FTP_Address
        PutIni("Network", "FTP_Address", strRegister, IniFileName)

    End Sub


    Private Sub ReadIniFile()
        On Error Resume Next
        Dim strRegister As String, Keyname As String, i As Integer
        ' Parameter Read
        strRegister = GetIni("Program", "LogAppendFlag", "True", IniFileName)
        LogAppendFlag = StoB(strRegister)
        strRegister = GetIni("Program", "NoDispForm", "False", IniFileName)
        NoDispForm = StoB(strRegister)
        strRegister = GetIni("Program", "LogAll", "False", IniFileName)
        LogAll = StoB(strRegister)
        strRegister = GetIni("Program", "NoLogsFlag", "False", IniFileName)
        NoLogsFlag = StoB(strRegister)
        ' The default is passed as the number 60, which Option Strict Off converts to a String.
        strRegister = GetIni("Program", "LogDisplayTimer", 60, IniFileName)
        ' If the stored text is not a number, CInt fails and, under Resume Next, LogDisplayTimer
        ' keeps its earlier value.
        LogDisplayTimer = CInt(strRegister)
        strRegister = GetIni("Program", "SkipErrorFlag", "False", IniFileName)
        SkipErrorFlag = StoB(strRegister)
        strRegister = GetIni("Program", "DebugOut", "False", IniFileName)
        DebugOut = StoB(strRegister)

        ' FTPcounts Read
        strRegister = GetIni("Network", "FTPcounts", "0", IniFileName)
        FTPcounts = CInt(strRegister)
        ' When the count is zero or below, FTP_Info is not resized and keeps whatever it held
        ' before.
        If FTPcounts > 0 Then
            ' ReDim without Preserve discards any earlier entries before they are reloaded.
            ReDim FTP_Info(FTPcounts - 1)
            For i = 0 To FTPcounts - 1
                ' FTP Address
                Keyname = "FTP_RootAddress(" & Format$(i) & ")"
                FTP_Info(i).RootAddress = GetIni("Network", Keyname, "", IniFileName)

                Keyname = "FTP_UserName(" & Format$(i) & ")"
                FTP_Info(i).UserName = GetIni("Network", Keyname, "", IniFileName)

                Keyname = "FTP_Password(" & Format$(i) & ")"
                FTP_Info(i).CryptedPW = GetIni("Network", Keyname, "", IniFileName)

                Keyname = "FTP_WordCounts(" & Format$(i) & ")"
                strRegister = GetIni("Network", Keyname, "0", IniFileName)
                FTP_Info(i).WordCount = CInt(strRegister)
            Next i
        End If
        ' Passwords are decrypted only after every entry has been read, using myPassWord and each
        ' entry's stored WordCount.
        If FTPcounts > 0 Then
            For i = 0 To FTPcounts - 1
                FTP_Info(i).PassWord = DecryptString(FTP_Info(i).CryptedPW, myPassWord, FTP_Info(i).WordCount)
            Next i
        End If
        ' Information
        FTP_Address = GetIni("Network", "FTP_Address", "", IniFileName)
    End Sub

    Public Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        Dim Work As String
        ' The API fills this 255-character buffer and ends the value with a null character, so at
        ' most 254 characters of the value fit.
        Work = Space$(255)
        Call GetPrivateProfileString(ApName, KeyName, Defaults, Work, Len(Work), Filename)
        ' The result is the text before the first null. For example, the value "abc" leaves the
        ' null at position 4, and Left takes 3 characters.
        GetIni = Strings.Left(Work, InStr(Work, Chr(0)) - 1)
    End Function
    Public Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        ' The Windows profile API creates the section or key if it is missing, or replaces its
        ' current value.
        Call WritePrivateProfileString(ApName, KeyName, Param, Filename)
    End Sub
    Private Function BtoS(ByVal bVal As Boolean) As String
        If bVal = True Then
            BtoS = "True"
        Else
            BtoS = "False"
        End If
    End Function
    Private Function StoB(ByVal strData As String) As Boolean
        ' Only the exact text "True" gives True, so "true", an empty string or any other value
        ' reads as False. This matches what BtoS writes.
        If strData = "True" Then
            StoB = True
        Else
            StoB = False
        End If
    End Function


End Class
