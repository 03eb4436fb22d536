''' <summary>
''' Keeps a list of FTP hosts in the shared FTP_Info array, whose used length is FTPcounts. It also
''' hands the chosen host, user name and password back through shared fields. Load takes a snapshot
''' of the array and count, fills the host combo and selects the first entry. Picking an entry loads
''' its user name and stored password into FTP_PW. Add and Edit check the three inputs through
''' CheckInput, then either overwrite a matching host after the user confirms or append a new one;
''' Delete removes the host typed in the combo. OK saves the current host, user and FTP_PW,
''' encrypted with myPassWord, while Cancel restores the snapshot.
''' </summary>
Public Class FTPSetupDialog
    ''' <summary>
    ''' FTP_PW is written both by CheckInput and by a change of selection, so it holds whichever of
    ''' the two ran last.
    ''' </summary>
    Dim Sel As Integer
    Dim FTP_Addr As String
    Dim FTP_User As String
    Dim FTP_PW As String = ""
    ''' <summary>
    ''' Snapshot of FTP_Info and FTPcounts taken in Load so that Cancel can put them back.
    ''' </summary>
    Dim FTP_temp() As FTPaddress
    Dim FTPcounts_temp As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The password text box is not read here; the saved password is FTP_PW, set from the
        ' selected entry or from the last CheckInput run by Add or Edit.
        FTP_RootAddress = HostNameCombo.Text
        FTP_UserName = UserNameText.Text
        FTP_Password = FTP_PW
        FTP_CryptedPW = EncryptString(FTP_Password, myPassWord)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Reassigns the array and count captured at load, so hosts added, changed in count or
        ' deleted while the dialog was open are dropped.
        FTP_Info = FTP_temp
        FTPcounts = FTPcounts_temp
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FTPSetupDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clone gives a separate array, so later ReDim calls, which build new arrays, do not
        ' replace this snapshot; a null FTP_Info stays null.
        FTP_temp = If(FTP_Info Is Nothing, Nothing, FTP_Info.Clone())
        FTPcounts_temp = FTPcounts
        HostNameCombo.Items.Clear()

        If FTPcounts > 0 Then
            Dim i As Integer

            For i = 0 To FTPcounts - 1
                HostNameCombo.Items.Add(FTP_Info(i).RootAddress)
            Next

            ' Setting the index raises SelectedIndexChanged, which also loads entry 0's user name
            ' and FTP_PW and refreshes its CryptedPW.
            HostNameCombo.SelectedIndex = 0
            UserNameText.Text = FTP_Info(0).UserName
            ' The password box only ever starts empty; a stored password is never shown in it.
            PassWordText.Text = ""
            FTP_PW = FTP_Info(0).PassWord

        Else
            HostNameCombo.Text = ""
            UserNameText.Text = ""
            PassWordText.Text = ""
        End If

        ' ChrW(42) is the asterisk that masks the password; CheckBox1 switches the masking.
        PassWordText.PasswordChar = ChrW(42)

    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        ' wflag records the outcome of the duplicate search: -1 means no host matched, 0 means the
        ' user declined to overwrite, and 1 means the match was updated. Only -1 leads to an
        ' append.
        Dim wflag As Integer = -1
        Dim s As Integer


        If HostNameCombo.Text <> "" Then
            Dim i As Integer
            If CheckInput() Then
                For i = 0 To FTPcounts - 1
                    If FTP_Addr = FTP_Info(i).RootAddress Then
                        If MsgBox("このホスト名はすでに登録されています。変更しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            wflag = 0

                        Else
                            FTP_Info(i).UserName = FTP_User
                            FTP_Info(i).PassWord = FTP_PW
                            ' WordCount keeps the password length, e.g. 6 for abc123.
                            FTP_Info(i).WordCount = FTP_PW.Length
                            FTP_Info(i).CryptedPW = EncryptString(FTP_Info(i).PassWord, myPassWord)
                            wflag = 1
                        End If
                        Exit For
                    End If
                Next

                If wflag = -1 Then

                    FTPcounts = FTPcounts + 1
                    ' ReDim Preserve grows the array by one and keeps the existing entries; e.g. a
                    ' count of 2 becomes 3, and the new host goes to index 2.
                    ReDim Preserve FTP_Info(FTPcounts - 1)
                    FTP_Info(FTPcounts - 1).RootAddress = FTP_Addr
                    FTP_Info(FTPcounts - 1).UserName = FTP_User
                    FTP_Info(FTPcounts - 1).PassWord = FTP_PW
                    FTP_Info(FTPcounts - 1).WordCount = FTP_PW.Length
                    FTP_Info(FTPcounts - 1).CryptedPW = EncryptString(FTP_Info(FTPcounts - 1).PassWord, myPassWord)
                End If

            End If
            ' The list is rebuilt even when CheckInput failed. s stays 0 when no entry matches
            ' FTP_Addr, so the first entry is then selected.
            HostNameCombo.Items.Clear()
            For i = 0 To FTPcounts - 1
                HostNameCombo.Items.Add(FTP_Info(i).RootAddress)
                If FTP_Info(i).RootAddress = FTP_Addr Then
                    s = i
                End If
            Next
            If FTPcounts > 0 Then
                HostNameCombo.SelectedIndex = s
                UserNameText.Text = FTP_Info(s).UserName
                PassWordText.Text = ""
            End If
        End If
    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        If HostNameCombo.Text <> "" Then
            ' Unlike Add, this path never rebuilds the combo list, so an appended host is not
            ' listed until a later Add, a Delete or the next Load.
            If CheckInput() Then
                Dim i As Integer
                For i = 0 To FTPcounts - 1

                    If FTP_Addr = FTP_Info(i).RootAddress Then

                        If MsgBox("このホスト名はすでに登録されています。変更しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Return
                        Else
                            FTP_Info(i).UserName = FTP_User
                            FTP_Info(i).PassWord = FTP_PW
                            FTP_Info(i).WordCount = FTP_PW.Length
                            FTP_Info(i).CryptedPW = EncryptString(FTP_Info(i).PassWord, myPassWord)
                            Return
                        End If
                    End If
                Next
                ' Reached only when no registered host matched; the user must confirm before the
                ' host is appended.
                If MsgBox("このホスト名は登録されていません。追加しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return
                End If

                FTPcounts = FTPcounts + 1
                ReDim Preserve FTP_Info(FTPcounts - 1)
                FTP_Info(FTPcounts - 1).RootAddress = FTP_Addr
                FTP_Info(FTPcounts - 1).UserName = FTP_User
                FTP_Info(FTPcounts - 1).PassWord = FTP_PW
                FTP_Info(FTPcounts - 1).WordCount = FTP_PW.Length
                FTP_Info(FTPcounts - 1).CryptedPW = EncryptString(FTP_Info(FTPcounts - 1).PassWord, myPassWord)
            End If

        End If

    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' Holds the old array, because the ReDim below has no Preserve and makes a fresh array;
        ' the surviving entries are copied back from this reference.
        Dim FTP_copy() As FTPaddress = FTP_Info

        If HostNameCombo.Text <> "" Then
            Dim i, t As Integer
            For i = 0 To FTPcounts - 1
                ' Delete compares the combo text directly and does not run CheckInput, so only the
                ' host field needs content.
                If HostNameCombo.Text = FTP_Info(i).RootAddress Then
                    If MsgBox("このホスト名を削除しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Return
                    End If
                    FTPcounts = FTPcounts - 1
                    ' When the last entry is removed, FTPcounts is 0 and ReDim with -1 gives an
                    ' empty array.
                    ReDim FTP_Info(FTPcounts - 1)
                    HostNameCombo.Items.Clear()
                    If FTPcounts > 0 Then
                        t = 0
                        ' k runs over every old index, from 0 to the old count minus 1, and skips
                        ' i. E.g. deleting index 1 of three entries copies old 0 and 2 into new 0
                        ' and 1.
                        For k As Integer = 0 To FTPcounts
                            If k <> i Then
                                FTP_Info(t) = FTP_copy(k)
                                t = t + 1
                            End If
                        Next

                        For j As Integer = 0 To FTPcounts - 1
                            HostNameCombo.Items.Add(FTP_Info(j).RootAddress)
                        Next
                        HostNameCombo.SelectedIndex = 0
                        UserNameText.Text = FTP_Info(0).UserName
                        PassWordText.Text = ""
                    Else
                        HostNameCombo.Text = ""
                        UserNameText.Text = ""
                        PassWordText.Text = ""
                    End If
                    Return
                End If
            Next
            ' Reached only when no entry matched the typed host.
            MsgBox("このホスト名は登録されていません。", MsgBoxStyle.Question)
        Else

        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            PassWordText.PasswordChar = ""
        Else
            PassWordText.PasswordChar = ChrW(42)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the Shift_JIS byte count equals the character count, which means each
    ''' character takes one byte. E.g. ftp01 gives 5 and 5, while one full-width kana gives 1
    ''' character and 2 bytes.
    ''' </summary>
    Private Function CheckCode(ByVal str As String) As Boolean

        Dim clen As Integer = str.Length
        Dim blen As Integer = System.Text.Encoding.GetEncoding("shift_jis").GetByteCount(str)
        If clen = blen Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Copies the chosen entry's user name and stored password into the form state, then recomputes
    ''' the shared FTP_CryptedPW and that entry's CryptedPW from it. Selecting a host therefore
    ''' changes the password OK will save.
    ''' </summary>
    Private Sub HostNameCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HostNameCombo.SelectedIndexChanged
        Sel = HostNameCombo.SelectedIndex
        UserNameText.Text = FTP_Info(Sel).UserName
        FTP_PW = FTP_Info(Sel).PassWord
        FTP_CryptedPW = EncryptString(FTP_PW, myPassWord)
        FTP_Info(Sel).CryptedPW = FTP_CryptedPW
        PassWordText.Text = ""
    End Sub

    ''' <summary>
    ''' Checks host, user name and password in that order and stops at the first empty or multi-byte
    ''' value with a message and False. Each value is copied into FTP_Addr, FTP_User or FTP_PW
    ''' before its own check, so a failing value and those before it are already stored.
    ''' </summary>
    Private Function CheckInput() As Boolean

        FTP_Addr = HostNameCombo.Text
        If FTP_Addr <> "" Then
            If Not CheckCode(FTP_Addr) Then
                MsgBox("ホスト名が不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
        Else
            MsgBox("ホスト名を入力してください。", MsgBoxStyle.Exclamation)
            Return False
        End If

        FTP_User = UserNameText.Text
        If FTP_User <> "" Then
            If Not CheckCode(FTP_User) Then
                MsgBox("ユーザ名が不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
        Else
            MsgBox("ユーザ名を入力してください。", MsgBoxStyle.Exclamation)
            Return False
        End If

        FTP_PW = PassWordText.Text
        If FTP_PW <> "" Then
            If Not CheckCode(FTP_PW) Then
                MsgBox("パスワードは半角英数字です。", MsgBoxStyle.Exclamation)
                Return False
            End If
        Else
            MsgBox("パスワードを入力してください。", MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True

    End Function

End Class
