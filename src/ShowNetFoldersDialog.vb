''' <summary>
''' Lets the user browse FTP folders parsed from the stored host response and choose one, handing
''' the result back through the shared FTP_Address and Action before closing with OK, or restoring
''' the saved address on Cancel. Load saves the address and starts a one-shot timer, whose tick
''' sizes the controls and row height and then calls DisplayHost to parse HostResponce into
''' NetFolders and paint rows from TopLine. Clicks and scrolling change SelLine or TopLine and
''' repaint, while the menu items navigate into the selected folder or its parent, or accept it.
''' </summary>
Public Class ShowNetFoldersDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Action = "select"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Puts back the address saved on load, so the caller sees the shared value unchanged.
        FTP_Address = FTP_Address_Save
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ShowNetFoldersDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = GetFollowLast(FTP_Address, "/"c)
        FTP_Address_Save = FTP_Address
        MenuOpen.Enabled = False
        MenuSelect.Enabled = False
        ' A value of -1 means no row is selected, which is why Open and Select start disabled.
        SelLine = -1
        TopLine = 0
        ' Layout and the first paint run in the timer tick rather than here, after loading has
        ' finished.
        Timer1.Interval = 100
        Timer1.Enabled = True
    End Sub
    Private ShowLineHeight As Integer
    Private DispLines As Integer
    Private TopLine As Integer	'一覧の一番上の行の行番号（０ベース）
    Private SelLine As Integer
    Private FTP_Address_Save As String
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled at once so the tick runs only one time.
        Timer1.Enabled = False
        PictureBox1.Top = MenuStrip1.Height
        VScrollBar1.Top = MenuStrip1.Height
        VScrollBar1.Height = PictureBox1.Height
        ' Each row is 1.2 font heights, so a 240-pixel box with a 20-pixel font gives rows of 24
        ' and 10 visible lines.
        DispLines = Int(PictureBox1.Height / (myFont.Height * 1.2))
        ShowLineHeight = myFont.Height * 1.2
        DisplayHost(HostResponce, 0)
    End Sub

    Private Sub MenuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen.Click
        ' With nothing selected the address is left as it is, so the caller reopens the same
        ' folder.
        If SelLine >= 0 Then FTP_Address = FTP_Address & "/" & DelCRLF(NetFolders(SelLine).Name)
        Action = "open"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub MenuUpper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUpper.Click
        FTP_Address = GetBeforeLast(FTP_Address, "/"c)
        Action = "open"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub MenuSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSelect.Click
        If SelLine >= 0 Then
            FTP_Address = FTP_Address & "/" & DelCRLF(NetFolders(SelLine).Name)
        Else
            MsgBox("フォルダが選択されていません。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Action = "select"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub DisplayHost(ByVal ResStr As String, ByVal Top As Integer)
        ' The response is parsed again on every repaint, which refreshes NetFolders and
        ' NetFolderCount.
        NetFolders = SetNetFolderList(FTP_Address, ResStr, True, 0)
        NetFolderCount = NetFolders.Length

        Dim g As Graphics = PictureBox1.CreateGraphics
        g.Clear(Color.White)
        If NetFolderCount > 0 Then
            Dim FolderName, LastAccess, ResLine As String
            Dim w As Integer
            Dim textY As Integer = 0
            Dim textX As Integer = 5
            For i = Top To NetFolderCount - 1
                FolderName = NetFolders(i).Name
                LastAccess = NetFolders(i).LastAccess
                ' Spaces are added until the name and date together measure at least 340 pixels,
                ' so the dates line up as a column. At least one space is always added.
                Do
                    FolderName = FolderName & " "
                    Dim sz As SizeF = g.MeasureString(FolderName & LastAccess, myFont)
                    w = sz.Width
                Loop Until w >= 340
                ResLine = FolderName & LastAccess & "    " & NetFolders(i).Attribute
                If i = SelLine Then
                    g.FillRectangle(Brushes.Blue, 1, textY, PictureBox1.Width - 4, ShowLineHeight)
                    g.DrawString(ResLine, myFont, Brushes.White, textX, textY)
                Else
                    g.DrawString(ResLine, myFont, Brushes.Black, textX, textY)
                End If
                textY += ShowLineHeight
            Next
        End If
        g.Dispose()

        VScrollBar1.Value = Top
        TopLine = Top
        If NetFolderCount >= DispLines Then
            ' For example, 25 folders with 10 visible lines gives a maximum of 17.
            VScrollBar1.Maximum = NetFolderCount - DispLines + 2
            VScrollBar1.Minimum = 0
            VScrollBar1.Visible = True
        Else
            VScrollBar1.Visible = False
        End If
        VScrollBar1.Focus()
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Dim line As Integer
        ' The row is the click height divided by the row height, truncated, plus TopLine. For
        ' example, y=50 with rows of 24 and TopLine 3 gives row 5.
        If Int(e.Y / ShowLineHeight) + TopLine < NetFolderCount Then
            line = Int(e.Y / ShowLineHeight) + TopLine
            If line <> SelLine Then
                SelLine = line
                MenuOpen.Enabled = True
                MenuSelect.Enabled = True
            Else
                ' Clicking the row that is already selected clears the selection.
                SelLine = -1
                MenuOpen.Enabled = False
                MenuSelect.Enabled = False
            End If
        Else
            SelLine = -1
            MenuOpen.Enabled = False
            MenuSelect.Enabled = False
        End If
        DisplayHost(HostResponce, TopLine)
    End Sub


    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        Dim NewVal As Integer
        NewVal = VScrollBar1.Value
        ' A value equal to Maximum is ignored, so the list cannot scroll past that point.
        If NewVal <> TopLine And NewVal < VScrollBar1.Maximum Then
            TopLine = NewVal
            DisplayHost(HostResponce, TopLine)
        End If
    End Sub
End Class
