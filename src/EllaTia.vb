' Partial Windows Forms class for a ping-monitoring window. It declares the window's controls: a
' menu, buttons, two text boxes, a tab control with two custom grids and their columns, check
' boxes, a status strip, a forms timer and open/save dialogs. It also declares winmm
' multimedia-timer and kernel32 Sleep imports, and per-instance state that the other parts of the
' class share. That state includes two lock objects, a stopwatch, and fixed-size per-channel
' arrays that are all indexed by channel number from 0 to MaxCh.
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EllaTia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The control fields below stay Nothing until InitializeComponent runs, so nothing in the
    ''' constructor may use a control before that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose, not from a finalizer, and
            ' only when one was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the class's handlers attach to these controls with Handles clauses, and the
    ''' handlers follow the field if the control is replaced.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 宛先初期化ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 宛先開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 宛先上書き保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 宛先名前を付けて保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Ping結果保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 元に戻すToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents やり直しToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 切り取りToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents コピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 貼り付けToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents すべて選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ツールToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents カスタマイズToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents オプションToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 内容ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents インデックスToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents バージョン情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents cmdReady As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, whereas a winmm timeSetEvent callback
    ''' runs on a system thread, so only the Tick handler can touch controls directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents TabBase As System.Windows.Forms.TabControl
    Friend WithEvents TabList As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Custom grid type; its behaviour lies outside this class.
    ''' </summary>
    Friend WithEvents PingParamList As MiveLio.DataGridViewBeldelor
    Friend WithEvents TabGraph As System.Windows.Forms.TabPage
    Friend WithEvents TabLog As System.Windows.Forms.TabPage
    Friend WithEvents PingParamListBase As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PingEnable As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Destination As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Address As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Interval As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PacketSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeOut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TTL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DFFlag As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Slow As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Comment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dummy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PingResultLog As MiveLio.DataGridViewBeldelor
    Friend WithEvents PingResultLogBase As System.Windows.Forms.TextBox
    Friend WithEvents chkRealTimeGraph As System.Windows.Forms.CheckBox
    Friend WithEvents chkRealTimeLog As System.Windows.Forms.CheckBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Ch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Result As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PingSendClock As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DestinationName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DestinationIP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReplyIP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RoundTrip As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReplySize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReplyTTL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReplyDelay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CommentR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DummyR As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Win32 API"
    ''' <summary>
    ''' timeBeginPeriod and timeEndPeriod must be called in pairs with the same period value, or the
    ''' raised system timer resolution stays in effect.
    ''' </summary>
    Declare Function timeBeginPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer
    Declare Function timeEndPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer
    ''' <summary>
    ''' timeSetEvent returns an event ID, or zero on failure. fuEvent selects TIME_ONESHOT or
    ''' TIME_PERIODIC, and lpTimeProc is marshalled as a native function pointer.
    ''' </summary>
    Declare Function timeSetEvent Lib "winmm.dll" (ByVal uDelay As Integer, _
        ByVal uResolution As Integer, ByVal lpTimeProc As TimeProcDelegate, _
        ByVal dwUser As Integer, ByVal fuEvent As Integer) As Integer
    ''' <summary>
    ''' Takes the ID that timeSetEvent returned; an ID that is not registered gives an error code
    ''' rather than zero.
    ''' </summary>
    Declare Function timeKillEvent Lib "winmm.dll" (ByVal uID As Integer) As Integer
    ''' <summary>
    ''' Returns the unsigned millisecond tick count read into a signed Integer, so after about 24.8
    ''' days of uptime the value shows as negative.
    ''' </summary>
    Declare Function timeGetTime Lib "winmm.dll" () As Integer
    ''' <summary>
    ''' Blocks the calling thread for the given number of milliseconds.
    ''' </summary>
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    'イベント起動時の動作の定数
    Const TIMERR_NOERROR As Integer = 0 '正常終了
    Const TIMERR_BASE As Integer = 96
    ''' <summary>
    ''' TIMERR_BASE + 1 gives 97.
    ''' </summary>
    Const TIMERR_NOCANDO As Integer = (TIMERR_BASE + 1) 'イベントは登録されてません。

    'イベントタイプの定数
    Const TIME_ONESHOT As Integer = 0 'ワンショット
    ''' <summary>
    ''' The event type values are passed as fuEvent to timeSetEvent.
    ''' </summary>
    Const TIME_PERIODIC As Integer = 1 '繰り返し

    'mmsyserr.h
    Const MMSYSERR_BASE As Integer = 0
    ''' <summary>
    ''' MMSYSERR_BASE + 11 gives 11.
    ''' </summary>
    Const MMSYSERR_INVALPARAM As Integer = (MMSYSERR_BASE + 11) ' 無効なパラメータ

#End Region

#Region "グローバル変数"
    ''' <summary>
    ''' Two separate lock objects let two independent pieces of state be guarded without one
    ''' blocking the other; each form instance gets its own pair.
    ''' </summary>
    Private SyncLockObj1 As New Object
    Private SyncLockObj2 As New Object
    ''' <summary>
    ''' Stopwatch measures elapsed time from whenever it is started.
    ''' </summary>
    Private MClock As New System.Diagnostics.Stopwatch
    ''' <summary>
    ''' Starts False and ListChange starts True; the code that changes them lies outside this class.
    ''' </summary>
    Private FormReady As Boolean = False
    Private ListChange As Boolean = True
    Private SClock As TimeSpan
    Private AppPath As String
    Private SetFile As String
    Private LogPath As String
    Private LogFile As String
    Private CodePage As String
    ''' <summary>
    ''' Default of 1518.
    ''' </summary>
    Private MTU As Integer = 1518
    ''' <summary>
    ''' MaxNumberDef (60000) is used to size PingSequence, while MaxNumber has no initial value here
    ''' and stays 0 until it is assigned.
    ''' </summary>
    Private MaxNumberDef As Integer = 60000
    Private MaxNumber As Integer
    Private MaxCh As Integer = 30
    ''' <summary>
    ''' Field initializers run in declaration order, so MaxCh is already 30 here and each
    ''' per-channel array gets 31 elements, indices 0 to 30.
    ''' </summary>
    Private PingParam(MaxCh) As EchoRequest
    Private PingSlow(MaxCh) As Integer
    Private PingDstName(MaxCh) As String
    Private PingComment(MaxCh) As String
    Private PingInterval(MaxCh) As Integer
    Private PingClock(MaxCh) As TimeSpan
    ''' <summary>
    ''' Bounds (MaxCh, &amp;HFFFF) give 31 × 65536 = 2,031,616 entries, allocated as soon as the
    ''' form is constructed.
    ''' </summary>
    Private PingLog(MaxCh, &HFFFF) As EchoReplyList
    Private PingLogCount(MaxCh) As Integer
    ''' <summary>
    ''' First dimension 0..1 and second dimension 0..30×60000, giving 2 × 1,800,001 Integers,
    ''' allocated at construction.
    ''' </summary>
    Private PingSequence(1, MaxCh * MaxNumberDef) As Integer
    ''' <summary>
    ''' Ten entries: index 0 holds -1, indices 1 and 2 hold 0 and 1, and from index 3 on each value
    ''' is one less than its index, so the value 2 never appears.
    ''' </summary>
    Private ColumnOffset() As Integer = {-1, 0, 1, 3, 4, 5, 6, 7, 8, 9}
    ''' <summary>
    ''' Holds the ID from timeSetEvent, which timeKillEvent needs to stop that event.
    ''' </summary>
    Private gIntTimerID As Integer
    ''' <summary>
    ''' Keeping the delegate in a field keeps it reachable. A delegate handed to timeSetEvent must
    ''' stay alive as long as the native timer can call it, or the callback would run against a
    ''' collected delegate.
    ''' </summary>
    Private TimeProc As TimeProcDelegate
#End Region

#Region "Test"
    ''' <summary>
    ''' The writer holds an open file handle until it is closed, and buffered text reaches the file
    ''' only on Flush or Close.
    ''' </summary>
    Private TestFile As System.IO.StreamWriter
#End Region

End Class
