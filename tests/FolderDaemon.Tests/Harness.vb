Imports System.Threading
Imports System.Reflection
Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's own forms on one UI thread, in a fresh working folder (so C:\FolderDaemon
''' lands there under MONO_IOMAP=all), and answers their modal dialogs from a script.
''' </summary>
Public Module Harness

    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread

    Public Sub OnUi(ByVal body As Action)
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      For Each a As Action In Work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            UiThread.IsBackground = True
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Dim err As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         err = ExceptionDispatchInfo.Capture(ex)
                     Finally
                         Pending.Clear()
                         done.Set()
                     End Try
                 End Sub)
        If Not done.Wait(TimeSpan.FromSeconds(90)) Then Throw New TimeoutException("the UI thread is stuck")
        If err IsNot Nothing Then err.Throw()
    End Sub

    ''' <summary>Lets the forms' events and timers run for ms milliseconds.</summary>
    Public Sub Pump(ByVal ms As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub

    ''' <summary>A new empty working folder; returns its path.</summary>
    Public Function NewWorkFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "fdtest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Environment.CurrentDirectory = dir
        Return dir
    End Function

    ''' <summary>The data folder as the program names it, as a path this machine opens.</summary>
    Public Function DataFile(ByVal name As String) As String
        Return Path.Combine(Environment.CurrentDirectory, "C:", "FolderDaemon", name)
    End Function

    ''' <summary>
    ''' Starts the program's main form (its My.Forms default instance) in the current working
    ''' folder and waits for its first load of the pattern list.
    ''' </summary>
    Public Function StartProgram() As FormMain
        Dim forms = Global.FolderDaemon.My.MyProject.Forms
        If forms.FormMain IsNot Nothing AndAlso forms.FormMain.Visible Then CloseProgram()
        forms.FormMain = Nothing
        Dim f As FormMain = forms.FormMain
        f.Show()
        Dim until As Date = Date.Now.AddSeconds(5)
        Do Until f.Timer1.Enabled OrElse Date.Now > until
            Pump(50)
        Loop
        Return f
    End Function

    ''' <summary>Closes the main form as the program ends, without asking.</summary>
    Public Sub CloseProgram()
        Dim f As FormMain = Global.FolderDaemon.My.MyProject.Forms.FormMain
        f.Timer1.Enabled = False
        f.GetType().GetField("bCloseFlag", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, True)
        f.Close()
        For Each other As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            other.Close()
        Next
        Pump(50)
    End Sub

    '----- modal dialogs -----
    Private ReadOnly Pending As New Queue(Of Action(Of Form))
    ''' <summary>The message or title of each modal dialog seen, in order.</summary>
    Public ReadOnly Seen As New List(Of String)
    Private WithEvents Ticker As System.Windows.Forms.Timer
    Private LastHandled As Form
    Private HandledCount As Integer
    Private ReadOnly Watched As New HashSet(Of Form)

    ''' <summary>
    ''' Each coming modal dialog gets the next handler; one with no handler left is cancelled.
    ''' </summary>
    Public Sub Answer(ByVal ParamArray handlers() As Action(Of Form))
        Seen.Clear()
        For Each h As Action(Of Form) In handlers
            Pending.Enqueue(h)
        Next
        If Ticker Is Nothing Then
            Ticker = New System.Windows.Forms.Timer()
            Ticker.Interval = 50
        End If
        Ticker.Enabled = True
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible Then top = f
        Next
        If top Is Nothing OrElse top Is LastHandled Then Return
        LastHandled = top
        If Watched.Add(top) Then
            AddHandler top.VisibleChanged, Sub(s, a) If Not CType(s, Form).Visible AndAlso LastHandled Is s Then LastHandled = Nothing
        End If
        Seen.Add(TextOf(top))
        HandledCount += 1
        If Pending.Count > 0 Then
            Pending.Dequeue()(top)
        Else
            top.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Public Function TextOf(ByVal f As Form) As String
        Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field Is Nothing Then Return f.Text
        Return CStr(field.GetValue(f))
    End Function

    ''' <summary>Answers a message box with this result.</summary>
    Public Function Press(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>Fills a dialog, then clicks one of its buttons once the handler has returned.</summary>
    Public Function Fill(Of T As Form)(ByVal fillIn As Action(Of T), ByVal button As Func(Of T, Button)) As Action(Of Form)
        Return Sub(f)
                   Dim d As T = CType(f, T)
                   fillIn(d)
                   d.BeginInvoke(New Action(Sub()
                                                ' a click that opened no other dialog leaves this one for the next handler
                                                Dim before As Integer = HandledCount
                                                button(d).PerformClick()
                                                If HandledCount = before AndAlso LastHandled Is d Then LastHandled = Nothing
                                            End Sub))
               End Sub
    End Function

    ''' <summary>Answers a file dialog with this path.</summary>
    Public Function ChooseFile(ByVal dialog As FileDialog, ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                   CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = file
                   Dim ok As Button = GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog)
                   f.BeginInvoke(New Action(AddressOf ok.PerformClick))
               End Sub
    End Function

End Module

''' <summary>Helpers that act on the main form as a user does.</summary>
Public Module Clicks

    ''' <summary>Clicks row `row` of the pattern list.</summary>
    Public Sub ClickRow(ByVal f As FormMain, ByVal row As Integer)
        ClickAt(f.PictureBox1, 5 + row * LineHeight)
    End Sub

    ''' <summary>A left click at height y in the box, as its MouseClick handler receives it.</summary>
    Public Sub ClickAt(ByVal box As PictureBox, ByVal y As Integer)
        Dim onClick As Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onClick.Invoke(box, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 10, y, 0)})
    End Sub

    ''' <summary>Writes pattern.txt (and the ini when given) in a new working folder, then starts.</summary>
    Public Function StartWith(ByVal patterns As String, Optional ByVal ini As String = Nothing) As FormMain
        NewWorkFolder()
        Directory.CreateDirectory(DataFile(""))
        File.WriteAllText(DataFile("pattern.txt"), patterns)
        File.WriteAllText(DataFile("AutoBackup.txt"), "")
        If ini IsNot Nothing Then File.WriteAllText(DataFile("FolderDaemon.ini"), ini)
        Answer()
        Return StartProgram()
    End Function

    Public Function PatternLines() As String()
        Return File.ReadAllLines(DataFile("pattern.txt"))
    End Function

End Module
