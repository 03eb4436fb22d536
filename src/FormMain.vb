' Declares the main window as a partial Form class whose controls are held in Friend WithEvents
' fields: a tray icon with its own context menu, a menu strip and tool strip, two UI timers, a
' background worker, file and folder dialogs, and text boxes and labels. The constructor builds
' these controls, and Dispose tears them down through the components container before the base
' form releases its window. The Option lines make every variable need a declared type and forbid
' implicit narrowing conversions and late binding; with Infer Off, a local declared without an As
' clause is a compile error.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.IO.Directory
Imports System.IO.File
Imports System.Diagnostics.Process
Imports System.Threading
Imports System.Windows
Imports System.ComponentModel

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' InitializeComponent must run first, because assigning each WithEvents field is what attaches
    ''' its Handles-clause event handlers; any code that touches a control before this call finds
    ''' the field still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call; on the finalizer path other managed
        ' objects may already be finalized, so they are left alone.
        If disposing Then
            ' components stays Nothing when no component was registered with a container, so the
            ' check prevents a NullReferenceException during teardown.
            If Not (components Is Nothing) Then
                ' Disposes every component registered in the container in one call, so those
                ' components need no separate cleanup here.
                components.Dispose()
            End If
        End If
        ' Runs whether or not disposing is True, so the base form can release its window handle
        ' and its child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A tray icon stays visible after the form closes until it is disposed or hidden, so it must
    ''' be torn down along with the form.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    ''' <summary>
    ''' This uses the older MenuItem-based ContextMenu, unlike the ToolStripMenuItem entries of the
    ''' menu strip, so its items raise Click through MenuItem rather than ToolStripItem.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenuOpen As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update controls
    ''' directly but blocks the window for as long as it runs.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LabelSource As System.Windows.Forms.Label
    Friend WithEvents MenuShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuShowLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFileExec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFilePattern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ButtonRefferLog As System.Windows.Forms.Button
    Friend WithEvents TextLogFile As System.Windows.Forms.TextBox
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so controls must not be touched there; when the worker
    ''' is started from the UI thread, ProgressChanged and RunWorkerCompleted are raised back on
    ''' that thread.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds plain text, so any minute value taken from it must be parsed and range-checked before
    ''' use; an empty or non-numeric entry fails conversion under Option Strict.
    ''' </summary>
    Friend WithEvents TextMinute As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Like TextMinute, this holds unvalidated text that must be converted before it is used as an
    ''' hour.
    ''' </summary>
    Friend WithEvents TextHour As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelSource As System.Windows.Forms.Panel
    Friend WithEvents TextAuto As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextTarget As System.Windows.Forms.TextBox
    Friend WithEvents LabelTarget As System.Windows.Forms.Label
    Friend WithEvents TextSource As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuFileEdit As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A second UI-thread timer whose interval and Tick handling are independent of Timer1.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents MenuFileDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents MenuSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupPattern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MenuSetupLogTimer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupExecDisp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupExecDispYes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupExecDispNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuSetupLogFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupLogFileOverWrite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupLogFileAppend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MakeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExecButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuError As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuErrorNotify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuErrorSkip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelpHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuFilePatternUpper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFilePatternLower As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UpperButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents LowerButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuSetupPatternBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupPatternRecover As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuSetupOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupOptionYes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSetupOptionNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLogFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MenuSetupHost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    ''' <summary>
    ''' One of seven day-of-week labels, with EveryDayLabel alongside them, grouped in the same set
    ''' of fields.
    ''' </summary>
    Friend WithEvents SunLabel As System.Windows.Forms.Label
    Friend WithEvents SatLabel As System.Windows.Forms.Label
    Friend WithEvents FriLabel As System.Windows.Forms.Label
    Friend WithEvents ThuLabel As System.Windows.Forms.Label
    Friend WithEvents WedLabel As System.Windows.Forms.Label
    Friend WithEvents TueLabel As System.Windows.Forms.Label
    Friend WithEvents MonLabel As System.Windows.Forms.Label
    Friend WithEvents EveryDayLabel As System.Windows.Forms.Label
    Friend WithEvents LabelUserName As System.Windows.Forms.Label
    Friend WithEvents LabelHostName As System.Windows.Forms.Label
    Friend WithEvents LogLabel As System.Windows.Forms.Label
    Friend WithEvents MenuLogFileShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLogFileDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionFileShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionFileDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuErrorFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuErrorFileShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuErrorFileDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuExit As System.Windows.Forms.MenuItem

#End Region

    ''' <summary>
    ''' Starts False, the default value of a Boolean field, until a member of the class sets it.
    ''' </summary>
    Private bCloseFlag As Boolean
    ''' <summary>
    ''' Holds the Windows message value sent to top-level windows when the session is about to end;
    ''' Shared keeps a single copy for all instances of the form.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = &H11

End Class
